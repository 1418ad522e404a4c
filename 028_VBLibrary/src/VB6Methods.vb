' The VB6 run-time functions that the migrated code calls with a "6" suffix, with VB6's results where Visual
' Basic .NET's functions of the same name differ (Len of numbers, Split of "", CDate of numbers, Load/Unload of
' forms, CreateObject by ProgId, the Dir enumeration).
Imports System.Drawing
Imports System.IO
Imports System.Linq
Imports System.Reflection
Imports System.Text
Imports System.Windows.Forms

Partial Public Module VB6Methods

#Region "Strings"

    ''' <summary>VB6 Len: the length of the value's text (Len of a number counts its digits); 0 for Null and Nothing.</summary>
    Public Function Len6(value As Object) As Integer
        Dim fs = TryCast(value, VB6FixedString)
        If fs IsNot Nothing Then Return fs.Length
        value = VB6Support.UnwrapValue(value)
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return 0
        If TypeOf value Is String Then Return CStr(value).Length
        If TypeOf value Is Char() Then Return CType(value, Char()).Length
        Dim tipo As Type = value.GetType()
        If tipo.IsValueType AndAlso Not tipo.IsPrimitive AndAlso Not tipo.IsEnum AndAlso TypeOf value IsNot Date AndAlso TypeOf value IsNot Decimal Then
            ' VB6 Len of a user-defined type: the bytes of its fields (a fixed string by its length, a reference by its pointer).
            Return tipo.GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Sum(
                Function(f) If(f.FieldType Is GetType(VB6FixedString) OrElse (f.FieldType.IsValueType AndAlso Not f.FieldType.IsPrimitive), Len6(f.GetValue(value)),
                               If(f.FieldType.IsPrimitive, Runtime.InteropServices.Marshal.SizeOf(f.FieldType),
                                  If(f.GetCustomAttribute(Of VBFixedStringAttribute)()?.Length, 4))))
        End If
        Return CStr(value).Length
    End Function

    ''' <summary>VB6 Split: an empty or missing text gives an empty array (UBound -1).</summary>
    Public Function Split6(expression As String, Optional delimiter As String = " ", Optional limit As Integer = -1, Optional compare As CompareMethod = CompareMethod.Binary) As String()
        If String.IsNullOrEmpty(expression) Then Return New String() {}
        Return Strings.Split(expression, delimiter, limit, compare)
    End Function

    ''' <summary>VB6 String$: number copies of a character (given as text, first character, or as a character code).</summary>
    Public Function String6(number As Integer, character As Object) As String
        Dim c As Char
        If TypeOf character Is String Then
            Dim s As String = CStr(character)
            If s.Length = 0 Then Err.Raise(5)
            c = s(0)
        ElseIf TypeOf character Is Char Then
            c = CChar(character)
        Else
            c = ChrW(CInt(character) And &HFFFF)
        End If
        Return New String(c, number)
    End Function

    ''' <summary>VB6 Str: a number as text with "." for decimals and a leading space when it is not negative.</summary>
    Public Function Str6(number As Object) As String
        number = VB6Support.UnwrapValue(number)
        If number Is Nothing Then number = 0
        If TypeOf number Is DBNull Then Err.Raise(94)
        If TypeOf number Is Date Then Return CStr(number) ' VB6 Str gives a date as its text
        Return Str(number)
    End Function

    Public Function Right6(text As String, length As Integer) As String
        Return Strings.Right(text, length)
    End Function

    ''' <summary>VB6 StrConv, with vbUnicode/vbFromUnicode converting between text and the code page's bytes.</summary>
    Public Function StrConv6(value As Object, conversion As VBA.VbStrConv, Optional localeId As Integer = 0) As Object
        Dim ansi As Encoding = VB6Support.AnsiEncoding
        If (conversion And VBA.VbStrConv.vbFromUnicode) <> 0 Then
            Return ansi.GetBytes(If(TypeOf value Is String, CStr(value), Convert.ToString(value)))
        End If
        If (conversion And VBA.VbStrConv.vbUnicode) <> 0 Then
            Dim bytes = TryCast(value, Byte())
            If bytes IsNot Nothing Then Return ansi.GetString(bytes)
            Return CStr(value)
        End If
        Return StrConv(CStr(value), CType(conversion, VbStrConv), localeId)
    End Function

#End Region

#Region "Numbers and dates"

    ''' <summary>VB6 IsNumeric: numbers, Booleans and texts that read as numbers.</summary>
    Public Function IsNumeric6(value As Object) As Boolean
        value = VB6Support.UnwrapValue(value)
        If value Is Nothing OrElse TypeOf value Is DBNull OrElse TypeOf value Is Date Then Return False
        If TypeOf value Is Boolean Then Return True
        Return IsNumeric(value)
    End Function

    Public Function Abs6(value As Object) As Object
        value = VB6Support.UnwrapValue(value)
        If value Is Nothing Then Return 0
        If TypeOf value Is DBNull Then Return value
        Select Case Type.GetTypeCode(value.GetType())
            Case TypeCode.Int16 : Return Math.Abs(CShort(value))
            Case TypeCode.Int32 : Return Math.Abs(CInt(value))
            Case TypeCode.Int64 : Return Math.Abs(CLng(value))
            Case TypeCode.Single : Return Math.Abs(CSng(value))
            Case TypeCode.Decimal : Return Math.Abs(CDec(value))
            Case TypeCode.Byte : Return value
            Case Else : Return Math.Abs(CDbl(value))
        End Select
    End Function

    ''' <summary>VB6 Round: to the nearest even digit on a tie ("banker's rounding").</summary>
    Public Function Round6(value As Object, Optional digits As Integer = 0) As Object
        value = VB6Support.UnwrapValue(value)
        If value Is Nothing Then Return 0
        If TypeOf value Is DBNull Then Return value
        If TypeOf value Is Decimal Then Return Math.Round(CDec(value), digits, MidpointRounding.ToEven)
        Return Math.Round(CDbl(value), digits, MidpointRounding.ToEven)
    End Function

    ''' <summary>VB6 CDate: texts in the current culture's format, numbers as OLE dates (days since 30/12/1899).</summary>
    Public Function CDate6(value As Object) As Date
        value = VB6Support.UnwrapValue(value)
        If value Is Nothing Then Return Date.FromOADate(0)
        If TypeOf value Is DBNull Then Err.Raise(94)
        If TypeOf value Is Date Then Return CDate(value)
        If TypeOf value Is String Then
            Dim text As String = CStr(value)
            If IsDate(text) Then Return CDate(text)
            If IsNumeric(text) Then Return Date.FromOADate(CDbl(text))
            Err.Raise(13)
        End If
        Return Date.FromOADate(CDbl(value))
    End Function

    ''' <summary>VB6 IsDate: dates and texts that read as dates in the current culture.</summary>
    Public Function IsDate6(value As Object) As Boolean
        value = VB6Support.UnwrapValue(value)
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return False
        Return IsDate(value)
    End Function

    Public Function Weekday6(value As Object, Optional firstDayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday) As Integer
        Return Weekday(CDate6(value), firstDayOfWeek)
    End Function

#End Region

#Region "Variants"

    Public Function IsNothing6(value As Object) As Boolean
        Return value Is Nothing
    End Function

    Public Function IsArray6(value As Object) As Boolean
        Return TypeOf value Is Array
    End Function

    Public Function IIf6(expression As Boolean, truePart As Object, falsePart As Object) As Object
        Return If(expression, truePart, falsePart)
    End Function

    Public Function Array6(ParamArray values() As Object) As Object()
        Return values
    End Function

    ''' <summary>VB6 VarType: Empty for Nothing, Null for database nulls, otherwise the value's type.</summary>
    Public Function VarType6(value As Object) As VariantType
        Dim v = TryCast(value, VB6Variant)
        If v IsNot Nothing Then
            If v.IsNull Then Return VariantType.Null
            If v.IsEmpty Then Return VariantType.Empty
            value = v.Value
        End If
        If value Is Nothing Then Return VariantType.Empty
        If TypeOf value Is DBNull OrElse TypeOf value Is DAONull Then Return VariantType.Null
        Return VarType(value)
    End Function

    ''' <summary>VB6 TypeName: VB6's names of the simple types (Integer for Short, Long for Integer), the class name otherwise.</summary>
    Public Function TypeName6(value As Object) As String
        Dim v = TryCast(value, VB6Variant)
        If v IsNot Nothing Then
            If v.IsNull Then Return "Null"
            If v.IsEmpty Then Return "Empty"
            value = v.Value
        End If
        If value Is Nothing Then Return "Nothing"
        If TypeOf value Is DBNull OrElse TypeOf value Is DAONull Then Return "Null"
        Return VB6TypeName(value.GetType())
    End Function

    Private Function VB6TypeName(t As Type) As String
        If t.IsArray Then Return VB6TypeName(t.GetElementType()) & "()"
        Select Case Type.GetTypeCode(t)
            Case TypeCode.Int16 : Return "Integer"
            Case TypeCode.Int32, TypeCode.Int64 : Return "Long"
            Case TypeCode.Object
                If t Is GetType(Object) Then Return "Variant"
                Return t.Name
            Case Else : Return TypeName(If(t.IsValueType, Activator.CreateInstance(t), ""))
        End Select
    End Function

#End Region

#Region "Interaction"

    Public Function DoEvents6() As Integer
        Application.DoEvents()
        Return Application.OpenForms.Count
    End Function

    ''' <summary>
    ''' VB6 MsgBox; VB6Support.IsMsgBoxActive tells the controls that a message box is up. The control that had the
    ''' focus has it again when the box closes (its screen, where the control was disabled meanwhile), as Windows gives it
    ''' back to the window it activates (Mono's activation of the owner needs a window manager, and without one the focus
    ''' stays with the closed box: keys went nowhere). No screen is active once a box has closed, so a box that follows
    ''' gives the focus back to the control that had it before the first.
    ''' </summary>
    Public Function MsgBox6(prompt As Object, Optional buttons As MsgBoxStyle = MsgBoxStyle.OkOnly, Optional title As Object = Nothing) As MsgBoxResult
        Dim wasActive As Boolean = VB6Support.IsMsgBoxActive
        Dim focused As Control = Form.ActiveForm
        Do While TypeOf focused Is ContainerControl AndAlso DirectCast(focused, ContainerControl).ActiveControl IsNot Nothing
            focused = DirectCast(focused, ContainerControl).ActiveControl
        Loop
        If focused Is Nothing Then focused = s_msgBoxFocused Else s_msgBoxFocused = focused
        VB6Support.IsMsgBoxActive = True
        Try
            Return MsgBox(prompt, buttons, title)
        Finally
            VB6Support.IsMsgBoxActive = wasActive
            If focused IsNot Nothing AndAlso Not focused.IsDisposed AndAlso Not focused.CanFocus Then focused = focused.FindForm()
            If focused IsNot Nothing AndAlso Not focused.IsDisposed AndAlso Not focused.Focused Then focused.Focus()
        End Try
    End Function

    Private s_msgBoxFocused As Control

    Public Function InputBox6(prompt As String, Optional title As String = "", Optional defaultResponse As String = "", Optional xPos As Integer = -1, Optional yPos As Integer = -1) As String
        Return InputBox(prompt, title, defaultResponse, xPos, yPos)
    End Function

    Public ReadOnly Property Clipboard6 As VB6Clipboard = New VB6Clipboard()

    ''' <summary>VB6 AppActivate: brings to the front the open window whose title begins with title.</summary>
    Public Sub AppActivate6(title As String, Optional wait As Boolean = False)
        For Each f As Form In Application.OpenForms
            If f.Text.StartsWith(title, StringComparison.OrdinalIgnoreCase) Then
                f.Activate()
                Return
            End If
        Next
        Err.Raise(5)
    End Sub

    ''' <summary>VB6 End: closes every form and ends the program.</summary>
    Public Sub ApplicationExit6()
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            Dim vb6 = TryCast(f, VB6Form)
            If vb6 IsNot Nothing Then vb6.EndApplication()
        Next
        Application.Exit()
    End Sub

    ''' <summary>VB6 LoadPicture: the picture in a file, or no picture when no file is given.</summary>
    Public Function LoadPicture6(Optional fileName As Object = Nothing, Optional size As Object = Nothing, Optional colorDepth As Object = Nothing, Optional x As Object = Nothing, Optional y As Object = Nothing) As Image
        Dim path As String = If(fileName Is Nothing, "", CStr(fileName))
        If path.Length = 0 Then Return Nothing
        path = VB6Support.NativePath(path)
        If Not File.Exists(path) Then Err.Raise(53, , "File not found")
        Dim bytes As Byte() = File.ReadAllBytes(path)
        If path.EndsWith(".ico", StringComparison.OrdinalIgnoreCase) Then
            Using ms As New MemoryStream(bytes), ico As New Icon(ms)
                Return ico.ToBitmap()
            End Using
        End If
        Using ms As New MemoryStream(bytes)
            Return New Bitmap(Image.FromStream(ms))
        End Using
    End Function

#End Region

#Region "Forms"

    ''' <summary>VB6 Load: loads a form (its Load event runs) without showing it, creating it when the variable is empty.</summary>
    Public Sub Load6(Of T)(ByRef obj As T)
        If obj Is Nothing Then
            Dim tp As Type = GetType(T)
            If tp.IsAbstract OrElse tp.GetConstructor(Type.EmptyTypes) Is Nothing Then Err.Raise(91)
            obj = CType(Activator.CreateInstance(tp), T)
        End If
        Dim form = TryCast(obj, VB6Form)
        If form IsNot Nothing Then
            form.PerformLoad()
            Return
        End If
        Dim ctrl = TryCast(obj, Control)
        If ctrl IsNot Nothing Then ctrl.Visible = True
    End Sub

    ''' <summary>VB6 Unload: the form's QueryUnload and Unload run, and unless one cancels, the form closes.</summary>
    Public Sub Unload6(obj As Object)
        If obj Is Nothing Then Return
        Dim form = TryCast(obj, VB6Form)
        If form IsNot Nothing Then
            form.UnloadByCode()
            Return
        End If
        Dim f = TryCast(obj, Form)
        If f IsNot Nothing Then
            f.Close()
            Return
        End If
        Dim ctrl = TryCast(obj, Control)
        If ctrl IsNot Nothing Then
            VB6ControlArrayRegistry.Unload(ctrl)
        End If
    End Sub

#End Region

#Region "Files"

    Private s_dirMatches As Queue(Of String)

    ''' <summary>
    ''' VB6 Dir: the first file (or folder, with vbDirectory) that matches a path with wildcards; Dir6() gives the
    ''' next one, and "" when there is none left.
    ''' </summary>
    Public Function Dir6(Optional pathName As String = Nothing, Optional attributes As FileAttribute = FileAttribute.Normal) As String
        If pathName Is Nothing Then
            If s_dirMatches Is Nothing Then Err.Raise(5)
            Return If(s_dirMatches.Count > 0, s_dirMatches.Dequeue(), "")
        End If
        s_dirMatches = New Queue(Of String)()
        Dim path As String = VB6Support.NativePath(pathName)
        If path.Length = 0 Then Return ""
        Dim folder As String
        Dim pattern As String
        If path.EndsWith(IO.Path.DirectorySeparatorChar) Then
            folder = path : pattern = "*"
        ElseIf (attributes And FileAttribute.Directory) <> 0 AndAlso Directory.Exists(path) AndAlso path.IndexOfAny({"*"c, "?"c}) < 0 Then
            Return IO.Path.GetFileName(path)
        Else
            folder = IO.Path.GetDirectoryName(path)
            pattern = IO.Path.GetFileName(path)
            If String.IsNullOrEmpty(folder) Then folder = "."
        End If
        If Not Directory.Exists(folder) Then Return ""
        Dim regex As New RegularExpressions.Regex("^" & RegularExpressions.Regex.Escape(pattern).Replace("\*", ".*").Replace("\?", ".") & "$", RegularExpressions.RegexOptions.IgnoreCase)
        Dim wantDirs As Boolean = (attributes And FileAttribute.Directory) <> 0
        Dim hiddenOk As Boolean = (attributes And (FileAttribute.Hidden Or FileAttribute.System)) <> 0
        Dim entries As New List(Of String)()
        For Each entry In New DirectoryInfo(folder).EnumerateFileSystemInfos()
            Dim isDir As Boolean = (entry.Attributes And FileAttributes.Directory) <> 0
            If isDir AndAlso Not wantDirs Then Continue For
            If Not hiddenOk AndAlso (entry.Attributes And (FileAttributes.Hidden Or FileAttributes.System)) <> 0 Then Continue For
            If regex.IsMatch(entry.Name) Then entries.Add(entry.Name)
        Next
        entries.Sort(StringComparer.OrdinalIgnoreCase)
        For Each e In entries
            s_dirMatches.Enqueue(e)
        Next
        Return If(s_dirMatches.Count > 0, s_dirMatches.Dequeue(), "")
    End Function

    Public Function FileDateTime6(pathName As String) As Date
        Return FileDateTime(VB6Support.NativePath(pathName))
    End Function

#End Region

#Region "Objects"

    ''' <summary>
    ''' VB6 CreateObject: an instance of the loaded class that answers to the ProgId (VB6Object or ProgId attribute),
    ''' else what the platform's CreateObject makes of it.
    ''' </summary>
    Public Function CreateObject6(progId As String, Optional serverName As String = "") As Object
        Dim t As Type = VB6Utils.TypesWithProgID.GetValue(progId, Nothing)
        If t Is Nothing Then
            Dim entry As Assembly = Assembly.GetEntryAssembly()
            If entry IsNot Nothing Then VB6Utils.ParseAssembly(entry, True)
            t = VB6Utils.TypesWithProgID.GetValue(progId, Nothing)
        End If
        ' A class that the program ships in an assembly of its own that nothing has loaded yet (COM finds it by its
        ' registration): the assembly named by the ProgId's namespace, Torravo.DevReport.Interop for
        ' Torravo.DevReport.Interop.ReportWindow.
        Dim nome As String = progId
        Do While t Is Nothing AndAlso nome.Contains(".")
            nome = nome.Substring(0, nome.LastIndexOf("."c))
            Try
                VB6Utils.ParseAssembly(Assembly.Load(nome), False)
            Catch ex As IOException
            End Try
            t = VB6Utils.TypesWithProgID.GetValue(progId, Nothing)
        Loop
        If t IsNot Nothing Then Return Activator.CreateInstance(t)
        Try
            Return CreateObject(progId, serverName)
        Catch ex As Exception
            ' Where no class fits the ProgId, Mono's CreateObject raises 5; VB raises 429, which the callers test for.
            If Err.Number = 5 Then Err.Raise(429, , ex.Message)
            Throw
        End Try
    End Function

    Private s_dbEngine As DAODBEngine

    ''' <summary>VB6 DAO's DBEngine: the one engine of the program.</summary>
    Public ReadOnly Property DBEngine6 As DAODBEngine
        Get
            If s_dbEngine Is Nothing Then s_dbEngine = New DAODBEngine()
            Return s_dbEngine
        End Get
    End Property

#End Region

End Module

''' <summary>VB6's Clipboard object (text only).</summary>
Public Class VB6Clipboard

    Public Sub Clear()
        Clipboard.Clear()
    End Sub

    Public Sub SetText(text As String, Optional format As Integer = -1)
        If String.IsNullOrEmpty(text) Then
            Clipboard.Clear()
        Else
            Clipboard.SetText(text)
        End If
    End Sub

    Public Function GetText(Optional format As Integer = -1) As String
        If Clipboard.ContainsText() Then Return Clipboard.GetText()
        Return ""
    End Function

End Class

''' <summary>VB6 behaviours that have no function of their own in .NET: the default member of an object, ByVal arguments.</summary>
Public NotInheritable Class VB6SpecialMethods

    Private Sub New()
    End Sub

    ''' <summary>The value of an object's default member (its VB6Object DefaultMember, or its DefaultMember attribute).</summary>
    Public Shared Function GetDefaultMember6(obj As Object, args() As Object) As Object
        If obj Is Nothing OrElse obj.GetType().IsPrimitive OrElse TypeOf obj Is String OrElse TypeOf obj Is Date OrElse TypeOf obj Is Decimal Then Return obj
        Dim name As String = Nothing
        Dim vb6 = CType(Attribute.GetCustomAttribute(obj.GetType(), GetType(VB6ObjectAttribute), True), VB6ObjectAttribute)
        If vb6 IsNot Nothing Then name = vb6.DefaultMember
        If String.IsNullOrEmpty(name) Then
            Dim dm = CType(Attribute.GetCustomAttribute(obj.GetType(), GetType(DefaultMemberAttribute), True), DefaultMemberAttribute)
            If dm IsNot Nothing Then name = dm.MemberName
        End If
        If String.IsNullOrEmpty(name) Then Return obj
        Return CallByName(obj, name, CallType.Get, args)
    End Function

    ''' <summary>A value passed where VB6 passed it ByVal: the callee gets its own copy.</summary>
    Public Shared Function ByVal6(Of T)(value As T) As T
        Return value
    End Function

End Class
