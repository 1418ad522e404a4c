' Holds one column of a container as a 1-based array of Object values with a movable cursor,
' glfIndex, which every typed accessor (Value, AsString, AsCurrency and the rest) reads and
' writes. Insert and InsertRange append rows and move the cursor to the last one, growing the
' array when needed. Delete and DeleteAll remove rows. The SQL properties turn the current value
' into literal text for SQL statements according to DataType. Sum and Join walk all rows by
' borrowing the cursor and then restoring it. Accessors index the array directly, so Index must
' lie within the array bounds before they are used.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports VBLibrary
Imports VBLibrary.VB6Methods
Imports VBLibrary.VB6VariantMethods
Imports VBLibrary.VB6ArrayMethods

'--------------------------------------------------------------------------------
'    Component	 : clsContainerField
'    Description : Colunas do Container.
'--------------------------------------------------------------------------------

''' <summary>
''' Colunas do Container.
''' </summary>
<System.Runtime.InteropServices.ProgId("dorsaBex.clsContainerField"), VB6ObjectAttribute("dorsaBex.clsContainerField")> _
Public Class clsContainerField
    Inherits VBLibrary.InfiniteLifetimeMarshalByRefObject
    Implements IDisposable


    '---------------------------------------------------------------------------------------
    ' constants, enums and types
    '---------------------------------------------------------------------------------------
    Const DEFAULT_CAPACITY As Short = 6

    '---------------------------------------------------------------------------------------
    ' instance variables
    '---------------------------------------------------------------------------------------

    Private glfCount As Integer
    ''' <summary>
    ''' Highest index the array holds; the array has glfCapacity + 1 slots because ReDim takes an
    ''' upper bound.
    ''' </summary>
    Private glfCapacity As Integer
    Private glfDataType As enuContainerDataType
    Private glfFormula As String = ""
    ''' <summary>
    ''' Cursor shared by every accessor, and also used as the loop variable in Sum and Join, which
    ''' put it back afterwards.
    ''' </summary>
    Private glfIndex As Integer
    Private glfMemoryField As Boolean
    Private glfName As String = ""
    Private glfUseFilter As Boolean
    ''' <summary>
    ''' Row storage, created by zzzInitialize with upper bound DEFAULT_CAPACITY and grown by Insert,
    ''' InsertRange and Capacity.
    ''' </summary>
    Private glfValues() As Object

    '---------------------------------------------------------------------------------------
    ' methods and properties
    '---------------------------------------------------------------------------------------

#If ISOLATE_MEMORY Or 1 Then 

    ''' <summary>
    ''' Nome do campo !
    ''' </summary>
    <Obsolete("Utilizar [Name]"), VB6TranslateAttribute("Name"), EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property Nome() As String
        Get
            ' Legacy alias that forwards to Name; the aliases below forward the same way to Count,
            ' Index, SQLDate, SQLInteger and SQLCurrency.
            Nome = Name
        End Get
        Set(ByVal value As String)
            Name = value
        End Set
    End Property

    ''' <summary>
    ''' Total de campos.
    ''' </summary>
    <Obsolete("Utilizar [Count]"), VB6TranslateAttribute("Count"), EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property RecCount() As Integer
        Get
            RecCount = Count
        End Get
    End Property

    ''' <summary>
    ''' Recebe o valor de acordo com o índice do campo.
    ''' </summary>
    <Obsolete("Utilizar [Index]"), VB6TranslateAttribute("Index"), EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public Property RecNo() As Integer
        Get
            RecNo = Index
        End Get
        Set(ByVal value As Integer)
            Index = value
        End Set
    End Property

    ''' <summary>
    ''' Data de acordo com o campo.
    ''' </summary>
    <Obsolete("Utilizar [SQLDate]"), VB6TranslateAttribute("SQLDate"), EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property SQLData() As String
        Get
            SQLData = SQLDate
        End Get
    End Property

    ''' <summary>
    ''' Número de acordo com o campo.
    ''' </summary>
    <Obsolete("Utilizar [SQLInteger]"), VB6TranslateAttribute("SQLInteger"), EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property SQLNumerico() As String
        Get
            SQLNumerico = SQLInteger
        End Get
    End Property

    ''' <summary>
    ''' Número ponto flutuante de acordo com o campo. 
    ''' </summary>
    <Obsolete("Utilizar [SQLCurrency]"), VB6TranslateAttribute("SQLCurrency"), EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property SQLNumericoDecimal() As String
        Get
            SQLNumericoDecimal = SQLCurrency
        End Get
    End Property

#End If

    ''' <summary>
    ''' Booleano de acordo com o campo.
    ''' </summary>
    Public Property AsBoolean() As Boolean
        Get
            ' CBool turns Nothing into False and numbers into False only when zero; text that is
            ' neither a Boolean nor a number throws InvalidCastException.
            AsBoolean = CBool(glfValues(glfIndex))
        End Get
        Set(ByVal value As Boolean)
            glfValues(glfIndex) = value
        End Set
    End Property


    ''' <summary>
    ''' Gives access to a nested container stored in the current row; CType fails if the slot holds
    ''' some other kind of object.
    ''' </summary>
    Friend Property AsContainer() As clsContainer
        Get
            AsContainer = CType(glfValues(glfIndex), clsContainer)
        End Get
        Set(ByVal Value As clsContainer)
            glfValues(glfIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' Ponto flutuante de acordo com o campo.
    ''' </summary>
    Public Property AsCurrency() As Decimal
        Get
            ' A non-numeric value gives 0 instead of an exception, and so does every value while
            ' the column is typed enuCalculado. Sum and Join rely on this when they add or join
            ' rows.
            If IsNumeric6(glfValues(glfIndex)) And DataType <> enuContainerDataType.enuCalculado Then
                AsCurrency = CDec(glfValues(glfIndex))
            Else
                AsCurrency = 0
            End If
        End Get
        Set(ByVal value As Decimal)
            glfValues(glfIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Data de acordo com o campo.
    ''' </summary>
    Public Property AsDate() As Date
        Get
            AsDate = CDate6(glfValues(glfIndex))
        End Get
        Set(ByVal value As Date)
            glfValues(glfIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Double de acordo com o campo.
    ''' </summary>
    Public Property AsDouble() As Double
        Get
            If IsNumeric6(glfValues(glfIndex)) Then
                AsDouble = CDbl(glfValues(glfIndex))
            Else
                AsDouble = 0
            End If
        End Get
        Set(ByVal value As Double)
            glfValues(glfIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Inteiro de acordo com o campo.
    ''' </summary>
    Public Property AsInteger() As Integer
        Get
            ' CInt uses banker's rounding, so a stored 2.5 reads as 2 and 3.5 reads as 4; values
            ' outside the Integer range overflow.
            If IsNumeric6(glfValues(glfIndex)) Then
                AsInteger = CInt(glfValues(glfIndex))
            Else
                AsInteger = 0
            End If
        End Get
        Set(ByVal value As Integer)
            glfValues(glfIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' Long (VB6's 32-bit integer) de acordo com o campo: the same value as AsInteger.
    ''' </summary>
    Public Property AsLong() As Integer
        Get
            ' Shares storage and conversion with AsInteger, so writing through AsLong is the same
            ' as writing through AsInteger.
            Return AsInteger
        End Get
        Set(ByVal value As Integer)
            AsInteger = value
        End Set
    End Property

    ''' <summary>
    ''' Objeto de acordo com o campo.
    ''' </summary>
    Public Property AsObject() As Object
        Get
            ' Only an object reference comes back; plain values such as numbers or text read as
            ' Nothing.
            If IsObject6(glfValues(glfIndex)) Then
                AsObject = glfValues(glfIndex)
            Else
                AsObject = Nothing
            End If
        End Get
        Set(ByVal value As Object)
            glfValues(glfIndex) = value
        End Set
    End Property


    ''' <summary>
    ''' Short de acordo com o campo.
    ''' </summary>
    Public Property AsShort() As Short
        Get
            If IsNumeric6(glfValues(glfIndex)) Then
                AsShort = CShort(glfValues(glfIndex))
            Else
                AsShort = 0
            End If
        End Get
        Set(ByVal value As Short)
            glfValues(glfIndex) = value
        End Set
    End Property

    ''' <summary>
    ''' String de acordo com o campo.
    ''' </summary>
    Public Property AsString() As String
        Get
            ' Appending "" turns a stored Nothing into an empty string instead of returning
            ' Nothing.
            AsString = glfValues(glfIndex) & ""
        End Get
        Set(ByVal value As String)
            glfValues(glfIndex) = value
        End Set
    End Property


    Friend Property Capacity() As Integer
        Get
            Capacity = glfCapacity
        End Get
        Set(ByVal Value As Integer)
            ' The array only grows; asking for a smaller capacity leaves it and glfCapacity
            ' unchanged. For example, setting 20 when the capacity is 6 gives indices 0 to 20.
            If Value > glfCapacity Then
                glfCapacity = Value
                ReDim Preserve glfValues(glfCapacity)
            End If
        End Set
    End Property


    ''' <summary>
    ''' Número de campos.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = glfCount
        End Get
    End Property

    ''' <summary>
    ''' Tipo de dado.
    ''' </summary>
    Public Property DataType() As enuContainerDataType
        Get
            DataType = glfDataType
        End Get
        Set(ByVal value As enuContainerDataType)
            glfDataType = value
        End Set
    End Property

    ''' <summary>
    ''' Fórmula que para calcular o valor deste campo.
    ''' </summary>
    Public Property Formula() As String
        Get
            Formula = glfFormula
        End Get
        Set(ByVal value As String)
            glfFormula = value
        End Set
    End Property

    ''' <summary>
    ''' Recebe o valor de acordo com o índice do campo.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Index = glfIndex
        End Get
        Set(ByVal value As Integer)
            glfIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Nome do campo !
    ''' </summary>
    Public Property Name() As String
        Get
            Name = glfName
        End Get
        Set(ByVal value As String)
            glfName = value
        End Set
    End Property

    Friend ReadOnly Property NetName() As String
        Get
            ' Maps the column type to a .NET type name; enuCurrency reports System.Double even
            ' though AsCurrency returns Decimal, and enuObject and any other type report
            ' System.Object.
            Select Case glfDataType
                Case enuContainerDataType.enuString
                    NetName = "System.String"
                Case enuContainerDataType.enuLong
                    NetName = "System.Int32"
                Case enuContainerDataType.enuCurrency
                    NetName = "System.Double"
                Case enuContainerDataType.enuDate
                    NetName = "System.DateTime"
                Case enuContainerDataType.enuBoolean
                    NetName = "System.Boolean"
                Case Else
                    NetName = "System.Object"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Campo de memória (no banco de dados)
    ''' </summary>
    Public Property MemoryField() As Boolean
        Get
            MemoryField = glfMemoryField
        End Get
        Set(ByVal value As Boolean)
            glfMemoryField = value
        End Set
    End Property

    Friend ReadOnly Property SafeValue() As Object
        Get
            Dim lc_Temp As Object

            lc_Temp = Nothing

            ' Object columns pass through unchanged. For other types, a Null or Empty value is
            ' replaced by a default so the caller never receives either. The defaults are "" for
            ' text and for any unlisted type, 0 and 0.0 for numbers, the date literal below for
            ' dates, and False for Booleans.
            If glfDataType = enuContainerDataType.enuObject Then
                SafeValue = Value

            Else
                lc_Temp = Value

                If IsNull6(lc_Temp) Or IsEmpty6(lc_Temp) Then
                    Select Case glfDataType
                        Case enuContainerDataType.enuString
                            lc_Temp = ""

                        Case enuContainerDataType.enuLong
                            lc_Temp = 0

                        Case enuContainerDataType.enuCurrency
                            lc_Temp = 0.0

                        Case enuContainerDataType.enuDate
                            lc_Temp = CDate6(#12/30/1899#)

                        Case enuContainerDataType.enuBoolean
                            lc_Temp = False

                        Case Else
                            lc_Temp = ""
                    End Select
                End If

                SafeValue = lc_Temp
            End If
        End Get
    End Property

    ''' <summary>
    ''' Utilizado nas montagens de instruções SQL
    ''' </summary>
    Public ReadOnly Property SQLCurrency() As String
        Get
            Dim lc_Value As Object

            ' Empty and Null both give "0.00". Any other value goes to
            ' supConverteNumeroFormatoAmericano, so the text does not depend on the culture's
            ' decimal separator.
            lc_Value = Value

            If IsEmpty6(lc_Value) Then
                SQLCurrency = "0.00"

            ElseIf IsNull6(lc_Value) Then
                SQLCurrency = "0.00"

            Else
                'Converte para formato americado com ponto
                SQLCurrency = supConverteNumeroFormatoAmericano(lc_Value)

            End If
        End Get
    End Property

    ''' <summary>
    ''' Utilizado nas montagens de instruções SQL
    ''' </summary>
    Public ReadOnly Property SQLDate() As String
        Get
            Dim lc_Value As Object
            lc_Value = Value

            If IsEmpty6(lc_Value) Then
                SQLDate = "NULL"

            ElseIf IsNull6(lc_Value) Then
                SQLDate = "NULL"

            Else
                ' The format pattern gives month, day, four-digit year, hours and minutes inside
                ' hash delimiters. Seconds are dropped, and Empty or Null gives the bare word
                ' NULL.
                SQLDate = "#" & Format6(lc_Value, "MM/DD/YYYY HH:NN") & "#"

            End If
        End Get
    End Property

    Friend ReadOnly Property SQLDate2() As String
        Get
            Dim lc_Value As Object
            lc_Value = Value

            If IsEmpty6(lc_Value) Then
                SQLDate2 = "NULL"

            ElseIf IsNull6(lc_Value) Then
                SQLDate2 = "NULL"

            Else
                ' Same month-first pattern as SQLDate, but inside single quotes for SQL dialects
                ' that take dates as quoted strings.
                SQLDate2 = "'" & Format6(lc_Value, "MM/DD/YYYY HH:NN") & "'"

            End If
        End Get
    End Property

    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property SQLInteger() As String
        Get
            ' Val reads only the leading number and CInt rounds it. For example, "12abc" gives
            ' "12", and 2.5 gives "2" under banker's rounding.
            SQLInteger = CStr(CInt(Val(Value)))
        End Get
    End Property

    ''' <summary>
    ''' Utilizado nas montagens de instruções SQL
    ''' </summary>
    Public ReadOnly Property SQLString() As String
        Get
            Dim lc_Temp As String

            ' The value is trimmed before quoting. Blank or whitespace-only text gives a
            ' double-quoted single space rather than an empty literal. Otherwise, double quotes
            ' inside the text are passed through supDuplicaAspas before the text is wrapped in
            ' double quotes.
            lc_Temp = Trim(Value & "")

            If lc_Temp = "" Then
                SQLString = """ """

            Else
                SQLString = """" & supDuplicaAspas(lc_Temp) & """"
            End If
        End Get
    End Property

    Friend ReadOnly Property SQLString2() As String
        Get
            Dim lc_Temp As String

            ' Unlike SQLString, this reads AsString without trimming and quotes with apostrophes;
            ' empty text gives a quoted single space.
            lc_Temp = AsString

            If lc_Temp = "" Then
                SQLString2 = "' '"

            Else
                SQLString2 = "'" & supDuplicaApostrofo(lc_Temp) & "'"
            End If
        End Get
    End Property

    Friend ReadOnly Property SQLStringNull() As String
        Get
            Dim lc_Temp As String

            ' Same quoting as SQLString2, except that empty text becomes the keyword NULL so the
            ' column can be written as null.
            lc_Temp = AsString

            If lc_Temp = "" Then
                SQLStringNull = "NULL"

            Else
                SQLStringNull = "'" & supDuplicaApostrofo(lc_Temp) & "'"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Retorna valor para montagem de comandos SQL.
    ''' </summary>
    <EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never)> _
    Public ReadOnly Property SQLValue() As String
        Get
            ' Chooses the literal form by column type. Currency, date and text use their SQL
            ' properties, and object columns give an empty string. Other types, such as Long and
            ' Boolean, use the raw value as text; for example, 42 gives "42".
            Select Case glfDataType
                Case enuContainerDataType.enuCurrency
                    SQLValue = SQLCurrency

                Case enuContainerDataType.enuDate
                    SQLValue = SQLDate

                Case enuContainerDataType.enuString
                    SQLValue = SQLString

                Case enuContainerDataType.enuObject
                    SQLValue = ""

                Case Else
                    SQLValue = Value & ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Soma os valores dos campos numéricos (DOUBLE, LONG).
    ''' </summary>
    Public ReadOnly Property Sum() As Decimal
        Get
            Dim lc_Count As Integer
            Dim lc_Sum As Decimal

            ' Only currency and long columns are summed; any other type shows a message and
            ' returns 0.
            If DataType <> enuContainerDataType.enuCurrency And DataType <> enuContainerDataType.enuLong Then
                supSMsgBox("clsContainer: O campo não é numérico.", 64)
                Sum = 0

            Else
                ' The cursor is saved because the loop below drives AsCurrency by moving glfIndex
                ' itself. After the loop glfIndex equals Count + 1, so the saved value must be
                ' restored. For example, rows 1.5, "x" and 2 sum to 3.5, because the text reads as
                ' 0.
                lc_Count = glfIndex

                For glfIndex = 1 To glfCount
                    lc_Sum = lc_Sum + AsCurrency
                Next

                glfIndex = lc_Count

                Sum = lc_Sum
            End If
        End Get
    End Property

    ''' <summary>
    ''' Recebe o valor de acordo com o índice do campo.
    ''' </summary>
    Public Property TrimString() As String
        Get
            ' With Option Strict Off, the stored Object is converted to text implicitly before
            ' Trim; the setter trims the text before storing it.
            TrimString = Trim(glfValues(glfIndex))
        End Get
        Set(ByVal value As String)
            glfValues(glfIndex) = Trim(value)
        End Set
    End Property

    ''' <summary>
    ''' Se deve ou não considerar o campo para filtro ?
    ''' </summary>
    Public Property UseFilter() As Boolean
        Get
            UseFilter = glfUseFilter
        End Get
        Set(ByVal value As Boolean)
            glfUseFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Recebe o valor de acordo com o índice do campo.
    ''' </summary>
    Public Property Value() As Object
        Get
            ' For object columns an Empty slot reads as Nothing, so callers can test for an object
            ' reference. Other types return the slot as stored, including Empty or Null.
            If (glfDataType = enuContainerDataType.enuObject) Then
                If Not IsEmpty6(glfValues(glfIndex)) Then
                    Value = glfValues(glfIndex)

                Else
                    Value = Nothing
                End If

            Else
                Value = glfValues(glfIndex)

            End If
        End Get
        Set(ByVal value As Object)
            ' Both branches store the value the same way, so the column type does not change what
            ' is written.
            If (glfDataType = enuContainerDataType.enuObject) Then
                glfValues(glfIndex) = value

            Else
                glfValues(glfIndex) = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Exclui o valor de acordo com o índice do campo.
    ''' </summary>
    Public Sub Delete()
        Dim lc_Count As Integer

        ' Rows after the cursor each shift down one slot. For example, with Count 3 and Index 2,
        ' slot 2 takes slot 3, slot 3 becomes Empty, Count becomes 2 and Index stays 2.
        For lc_Count = glfIndex To glfCount - 1
            If IsObject6(glfValues(lc_Count + 1)) Then
                glfValues(lc_Count) = glfValues(lc_Count + 1)

            Else
                glfValues(lc_Count) = glfValues(lc_Count + 1)
            End If
        Next

        ' The vacated last slot is set to Empty, so a later Insert reuses an emptied slot. On an
        ' empty column, slot 0 is cleared and Count stays 0.
        glfValues(glfCount) = Empty6

        If glfCount > 0 Then
            glfCount = glfCount - 1
        End If

        ' When the last row is deleted, the cursor falls back to the new last row. For example,
        ' Index 3 with Count 3 becomes Index 2.
        If glfIndex > glfCount Then
            glfIndex = glfCount
        End If
    End Sub

    ''' <summary>
    ''' Exclui todos os valores do container.
    ''' </summary>
    Public Sub DeleteAll()
        ' The array is erased and rebuilt at the default size, so any earlier Capacity growth is
        ' lost and the cursor returns to 0.
        Erase6(glfValues)

        zzzInitialize()
    End Sub

    Friend Function FormatDate(ByVal parFormat As String) As String
        ' Formats through the typed accessors, so non-numeric content is formatted as 0 by
        ' FormatInteger, and AsString turns Nothing into "" for FormatString.
        FormatDate = Format6(AsDate, parFormat)
    End Function

    Friend Function FormatInteger(ByVal parFormat As String) As String
        FormatInteger = Format6(AsInteger, parFormat)
    End Function

    Friend Function FormatString(ByVal parFormat As String) As String
        FormatString = Format6(AsString, parFormat)
    End Function

    Friend Function GetValue(ByVal parIndex As Integer) As Object
        If IsObject6(glfValues(parIndex)) Then
        End If

        ' Reads any slot directly without moving the cursor. Unlike Value, an Empty slot in an
        ' object column is returned as Empty rather than Nothing.
        GetValue = glfValues(parIndex)
    End Function

    ''' <summary>
    ''' Cria um novo campo.
    ''' </summary>
    Public Sub Insert()
        glfCount = glfCount + 1
        ' Capacity doubles when a row would not fit. For example, at capacity 6, the seventh
        ' Insert makes the capacity 12, giving indices 0 to 12. The cursor then points at the new
        ' row.
        If glfCount > glfCapacity Then
            glfCapacity = glfCapacity * 2
            ReDim Preserve glfValues(glfCapacity)
        End If
        glfIndex = glfCount
    End Sub

    Friend Sub InsertRange(ByVal parRange As Integer)
        glfCount = glfCount + parRange
        If glfCount > glfCapacity Then
            ' Growth adds the new count to the old capacity, so the result always fits the
            ' request. For example, capacity 6 and count 4 plus a range of 5 gives count 9 and
            ' capacity 15. The cursor ends on the last added row, not the first.
            glfCapacity = glfCapacity + glfCount
            ReDim Preserve glfValues(glfCapacity)
        End If
        glfIndex = glfCount
    End Sub

    Public Function Join(ByVal parSeparador As String) As String
        Dim lo_Montador As clsMontaString
        Dim lc_Index As Integer

        lo_Montador = New clsMontaString

        ' As in Sum, the cursor is borrowed as the loop variable and restored at the end.
        lc_Index = glfIndex

        For glfIndex = 1 To glfCount
            ' The separator goes only between rows. For example, long values 1, 2 and 3 with ","
            ' give "1,2,3", and an empty column gives an empty string.
            If glfIndex > 1 Then lo_Montador.AdicionaF(parSeparador)

            If DataType = enuContainerDataType.enuLong Then
                lo_Montador.AdicionaF(CStr(AsInteger))

            ElseIf DataType = enuContainerDataType.enuCurrency Then
                ' CStr follows the current culture, so the decimal separator here can differ from
                ' the one produced by SQLCurrency.
                lo_Montador.AdicionaF(CStr(AsCurrency))

            Else
                ' The pieces are appended to a clsMontaString, and its Texto property supplies the
                ' joined result.
                lo_Montador.AdicionaF(AsString)
            End If
        Next

        glfIndex = lc_Index

        Join = lo_Montador.Texto

        lo_Montador = Nothing
    End Function

    Friend Sub SetValue(ByVal parIndex As Integer, ByVal parValue As Object)
        ' Writes any slot without moving the cursor or changing Count; both branches store the
        ' value the same way.
        If IsObject6(parValue) Then
            glfValues(parIndex) = parValue

        Else
            glfValues(parIndex) = parValue
        End If
    End Sub

    Friend Sub Swap(ByVal parIndex1 As Integer, ByVal parIndex2 As Integer)
        Dim la_Temp As Object = Nothing
        Dim lf_IsObject As Boolean

        ' Exchanges two slots through a temporary. The object flag only chooses between branches
        ' that assign the same way, so objects and plain values swap alike.
        If IsObject6(glfValues(parIndex1)) Then
            la_Temp = glfValues(parIndex1)
            lf_IsObject = True

        Else
            la_Temp = glfValues(parIndex1)
        End If

        If IsObject6(glfValues(parIndex2)) Then
            glfValues(parIndex1) = glfValues(parIndex2)

        Else
            glfValues(parIndex1) = glfValues(parIndex2)
        End If

        If lf_IsObject Then
            glfValues(parIndex2) = la_Temp

        Else
            glfValues(parIndex2) = la_Temp
        End If
    End Sub

    ' ////////////////////////////////////////////////////////////////////////
    ' METHOD: Class_Initialize_VB6
    ' PURPOSE:  Called when the class is being initialized. For classes that
    '           have been upsized from Visual Basic 6.0, this method is
    '           automatically called from the New constructor.
    ' ////////////////////////////////////////////////////////////////////////
    Private Sub Class_Initialize_VB6()
        zzzInitialize()
    End Sub

    ' ////////////////////////////////////////////////////////////////////////
    ' METHOD: Class_Terminate_VB6
    ' PURPOSE:  Called when the class is being terminated. This method is
    '           called from the Dispose method.
    ' ////////////////////////////////////////////////////////////////////////
    Private Sub Class_Terminate_VB6()
        ' Only the value store is cleared. Accessors used after Dispose need DeleteAll first,
        ' because it rebuilds the array.
        Erase6(glfValues)
    End Sub

    Private Sub zzzInitialize()
        ' Creates slots 0 to DEFAULT_CAPACITY and resets the cursor and count. New calls this
        ' through Class_Initialize_VB6, and DeleteAll calls it directly.
        ReDim glfValues(DEFAULT_CAPACITY)
        glfCapacity = DEFAULT_CAPACITY
        glfIndex = 0
        glfCount = 0
    End Sub

    Public Sub New()
        MyBase.New()

        Class_Initialize_VB6()
    End Sub

    ' ////////////////////////////////////////////////////////////////////////
    ' METHOD: Dispose
    ' PURPOSE:  Implements the Dispose() method for types that implement the
    '           IDisposable interface.
    ' ////////////////////////////////////////////////////////////////////////
    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is ignored, so explicit disposal and any other path both just clear
        ' the value store.
        Class_Terminate_VB6()
    End Sub
End Class
