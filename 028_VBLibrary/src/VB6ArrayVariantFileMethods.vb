' VB6 array, Variant and file functions with VB6's results: UBound of an empty array is -1, ReDim keeps the element
' type, Null and Empty are told apart from Nothing, optional arguments not passed are Missing; the file functions go
' through Visual Basic's file numbers.
Imports System.Reflection

Public Module VB6ArrayMethods

    ''' <summary>VB6 UBound (rank from 1); -1 for an array that was never dimensioned.</summary>
    Public Function UBound6(array As Array, Optional rank As Integer = 1) As Integer
        If array Is Nothing Then Return -1
        Return array.GetUpperBound(rank - 1)
    End Function

    Public Function LBound6(array As Array, Optional rank As Integer = 1) As Integer
        If array Is Nothing Then Return 0
        Return array.GetLowerBound(rank - 1)
    End Function

    ''' <summary>VB6 Erase: the elements go back to their empty value (the array keeps its size).</summary>
    Public Sub Erase6(array As Array)
        If array IsNot Nothing Then System.Array.Clear(array, 0, array.Length)
    End Sub

    ''' <summary>VB6 ReDim of a one-dimensional array; bounds are given as (lower, upper) pairs, only the upper counts.</summary>
    Public Sub Redim6(Of T)(ByRef array As T(), ParamArray bounds() As Integer)
        array = New T(Upper(bounds, 0)) {}
    End Sub

    Public Sub Redim6(Of T)(ByRef array As T(,), ParamArray bounds() As Integer)
        array = New T(Upper(bounds, 0), Upper(bounds, 1)) {}
    End Sub

    ''' <summary>VB6 ReDim Preserve: the new array keeps the elements that still fit.</summary>
    Public Sub RedimPreserve6(Of T)(ByRef array As T(), ParamArray bounds() As Integer)
        Dim result(Upper(bounds, 0)) As T
        If array IsNot Nothing Then System.Array.Copy(array, result, Math.Min(array.Length, result.Length))
        array = result
    End Sub

    Public Sub RedimPreserve6(Of T)(ByRef array As T(,), ParamArray bounds() As Integer)
        Dim result(Upper(bounds, 0), Upper(bounds, 1)) As T
        If array IsNot Nothing Then
            For i As Integer = 0 To Math.Min(array.GetUpperBound(0), result.GetUpperBound(0))
                For j As Integer = 0 To Math.Min(array.GetUpperBound(1), result.GetUpperBound(1))
                    result(i, j) = array(i, j)
                Next
            Next
        End If
        array = result
    End Sub

    ''' <summary>The upper bound of a dimension: bounds come as (lower, upper) pairs.</summary>
    Private Function Upper(bounds As Integer(), dimension As Integer) As Integer
        If bounds.Length = 1 AndAlso dimension = 0 Then Return bounds(0)
        Return bounds(dimension * 2 + 1)
    End Function

End Module

Public Module VB6VariantMethods

    Private Const MissingMarker As String = "(Missing Value)" & ChrW(11) & ChrW(12)

    ''' <summary>VB6 Null.</summary>
    Public ReadOnly Property Null6 As VB6Variant
        Get
            Return VB6Variant.NullValue
        End Get
    End Property

    ''' <summary>VB6 Empty (Nothing: 0 as a number, "" as a text).</summary>
    Public ReadOnly Property Empty6 As Object
        Get
            Return Nothing
        End Get
    End Property

    Public Function IsNull6(value As Object) As Boolean
        If TypeOf value Is DBNull OrElse TypeOf value Is DAONull Then Return True
        Dim v = TryCast(value, VB6Variant)
        Return v IsNot Nothing AndAlso v.IsNull
    End Function

    Public Function IsEmpty6(value As Object) As Boolean
        If value Is Nothing Then Return True
        Dim v = TryCast(value, VB6Variant)
        Return v IsNot Nothing AndAlso v.IsEmpty
    End Function

    ''' <summary>VB6 IsMissing: an optional argument that was not passed (Missing, or the run-time's default marker).</summary>
    Public Function IsMissing6(value As Object) As Boolean
        Return TypeOf value Is Missing OrElse (TypeOf value Is String AndAlso CStr(value) = MissingMarker)
    End Function

    ''' <summary>Optional arguments that were not passed become Missing, so IsMissing6 tells them and callees see them so.</summary>
    Public Sub FixOptionalParameter6(ByRef p1 As Object, Optional ByRef p2 As Object = Nothing, Optional ByRef p3 As Object = Nothing, Optional ByRef p4 As Object = Nothing, Optional ByRef p5 As Object = Nothing, Optional ByRef p6 As Object = Nothing, Optional ByRef p7 As Object = Nothing)
        FixOne(p1) : FixOne(p2) : FixOne(p3) : FixOne(p4) : FixOne(p5) : FixOne(p6) : FixOne(p7)
    End Sub

    Private Sub FixOne(ByRef value As Object)
        If TypeOf value Is String AndAlso CStr(value) = MissingMarker Then value = Missing.Value
    End Sub

    Public Function IsObject6(value As Object) As Boolean
        If value Is Nothing OrElse TypeOf value Is String OrElse TypeOf value Is DBNull OrElse TypeOf value Is DAONull OrElse TypeOf value Is VB6Variant Then Return False
        Return Not value.GetType().IsValueType AndAlso Not TypeOf value Is Array
    End Function

    Public Function CVar6(value As Object) As Object
        Return value
    End Function

    Public Function Chr6(charCode As Integer) As String
        Return ChrW(charCode And &HFFFF)
    End Function

    ''' <summary>VB6 CurDir: the current folder.</summary>
    Public Function CurDir6(Optional drive As String = "") As String
        Return IO.Directory.GetCurrentDirectory()
    End Function

    ''' <summary>VB6 DateDiff: interval given as VB6's letters ("d", "s", "yyyy" ...), dates as values that read as dates.</summary>
    Public Function DateDiff6(interval As String, date1 As Object, date2 As Object, Optional firstDayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional firstWeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As Long
        Return DateDiff(interval, VB6Methods.CDate6(date1), VB6Methods.CDate6(date2), firstDayOfWeek, firstWeekOfYear)
    End Function

    Public Function DateAdd6(interval As String, number As Double, value As Object) As Date
        Return DateAdd(interval, number, VB6Methods.CDate6(value))
    End Function

    Public Function DatePart6(interval As String, value As Object, Optional firstDayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday, Optional firstWeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1) As Integer
        Return DatePart(interval, VB6Methods.CDate6(value), firstDayOfWeek, firstWeekOfYear)
    End Function

End Module

Public Module VB6FileMethods

    Public Function FreeFile6(Optional rangeNumber As Integer = 0) As Integer
        Return FreeFile()
    End Function

    ''' <summary>VB6 Open: a file open For Input without a Lock clause may be opened For Input again (Mono's run-time
    ''' locks it against every other open); a text file (Input, Output, Append) is read and written in the ANSI code
    ''' page, as VB6 does (Mono's run-time takes UTF-8 for them).</summary>
    Public Sub FileOpen6(fileNumber As Integer, fileName As String, mode As OpenMode, Optional access As OpenAccess = OpenAccess.Default, Optional share As OpenShare = OpenShare.Default, Optional recordLength As Integer = -1)
        If mode = OpenMode.Input AndAlso share = OpenShare.Default Then share = OpenShare.LockWrite
        FileOpen(fileNumber, VB6Support.NativePath(fileName), mode, access, share, recordLength)
        If mode = OpenMode.Input OrElse mode = OpenMode.Output OrElse mode = OpenMode.Append Then
            ' The run-time's file (VB6File) keeps its encoding, and its reader or writer over the file just opened.
            Dim arquivo As Object = GetType(FileSystem).GetMethod("GetStream", BindingFlags.NonPublic Or BindingFlags.Static, Nothing, {GetType(Assembly), GetType(Integer)}, Nothing).Invoke(Nothing, {GetType(VB6FileMethods).Assembly, fileNumber})
            Dim campo = Function(nome As String) arquivo.GetType().GetField(nome, BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim fluxo As IO.FileStream = DirectCast(campo("m_file").GetValue(arquivo), IO.FileStream)
            campo("m_Encoding").SetValue(arquivo, VB6Support.AnsiEncoding)
            If mode = OpenMode.Input Then
                campo("m_sr").SetValue(arquivo, New IO.StreamReader(fluxo, VB6Support.AnsiEncoding, False, 128))
            Else
                campo("m_sw").SetValue(arquivo, New IO.StreamWriter(fluxo, VB6Support.AnsiEncoding) With {.AutoFlush = True, .NewLine = vbCrLf})
            End If
        End If
    End Sub

    Public Sub FileClose6(ParamArray fileNumbers() As Integer)
        FileClose(fileNumbers)
    End Sub

    ''' <summary>VB6 Print # (with a new line).</summary>
    Public Sub FilePrintLine6(fileNumber As Integer, ParamArray output() As Object)
        PrintLine(fileNumber, output)
    End Sub

    ''' <summary>VB6 Print # ...; (no new line).</summary>
    Public Sub FilePrint6(fileNumber As Integer, ParamArray output() As Object)
        Print(fileNumber, output)
    End Sub

    Public Function FileLineInput6(fileNumber As Integer) As String
        Return LineInput(fileNumber)
    End Function

    Public Function FileInputString6(fileNumber As Integer, charCount As Integer) As String
        Return InputString(fileNumber, charCount)
    End Function

    Public Function EOF6(fileNumber As Integer) As Boolean
        Return EOF(fileNumber)
    End Function

    Public Function LOF6(fileNumber As Integer) As Long
        Return LOF(fileNumber)
    End Function

    Public Sub FileSeek6(fileNumber As Integer, position As Long)
        Seek(fileNumber, position)
    End Sub

    Public Function FileLen6(pathName As String) As Long
        Return FileLen(VB6Support.NativePath(pathName))
    End Function

    ''' <summary>VB6 Get #: reads into value by its type (texts, fixed-length texts, byte arrays, numbers ...).</summary>
    Public Sub FileGet6(fileNumber As Integer, ByRef value As Object, Optional recordNumber As Long = -1, Optional arrayIsDynamic As Object = Nothing, Optional stringIsFixedLength As Object = Nothing)
        Dim fs = TryCast(value, VB6FixedString)
        If fs IsNot Nothing Then
            Dim text As String = New String(" "c, fs.Length)
            FileGet(fileNumber, text, recordNumber, True)
            fs.Value = text
            Return
        End If
        Select Case True
            Case TypeOf value Is String
                Dim text As String = CStr(value)
                FileGet(fileNumber, text, recordNumber, True)
                value = text
            Case TypeOf value Is Byte()
                Dim bytes As Array = CType(value, Byte())
                FileGet(fileNumber, bytes, recordNumber, False, False)
                value = bytes
            Case TypeOf value Is Short
                Dim n As Short : FileGet(fileNumber, n, recordNumber) : value = n
            Case TypeOf value Is Integer
                Dim n As Integer : FileGet(fileNumber, n, recordNumber) : value = n
            Case TypeOf value Is Double
                Dim n As Double : FileGet(fileNumber, n, recordNumber) : value = n
            Case TypeOf value Is Byte
                Dim n As Byte : FileGet(fileNumber, n, recordNumber) : value = n
            Case Else
                Dim v As ValueType = CType(value, ValueType)
                FileGet(fileNumber, v, recordNumber)
                value = v
        End Select
    End Sub

    ''' <summary>VB6 Put #: writes value as VB6 stores its type.</summary>
    Public Sub FilePut6(fileNumber As Integer, value As Object, Optional recordNumber As Long = -1, Optional arrayIsDynamic As Object = Nothing, Optional stringIsFixedLength As Object = Nothing)
        Dim fs = TryCast(value, VB6FixedString)
        If fs IsNot Nothing Then value = fs.Value
        Select Case True
            Case TypeOf value Is String : FilePut(fileNumber, CStr(value), recordNumber, True)
            Case TypeOf value Is Byte() : FilePut(fileNumber, CType(value, Byte()), recordNumber, False, False)
            Case TypeOf value Is Short : FilePut(fileNumber, CShort(value), recordNumber)
            Case TypeOf value Is Integer : FilePut(fileNumber, CInt(value), recordNumber)
            Case TypeOf value Is Double : FilePut(fileNumber, CDbl(value), recordNumber)
            Case TypeOf value Is Byte : FilePut(fileNumber, CByte(value), recordNumber)
            Case Else : FilePut(fileNumber, CType(value, ValueType), recordNumber)
        End Select
    End Sub

End Module
