' MSScriptControl's ScriptControl for the VBScript the program runs: Eval of an expression (literals, operators,
' the VBScript functions, functions that AddCode defined with assignments to their name) and ExecuteStatement of
' assignments. Statements beyond assignments (If, loops) are not run.
Imports System.Globalization
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.CompilerServices

<VB6Object("MSScriptControl.ScriptControl")>
Public Class VB6ScriptControl

    ''' <summary>
    ''' UserFunction holds one Function or Sub gathered by AddCode: its name, its parameter names in
    ''' declaration order, and the trimmed body lines that CallUser runs one at a time through Run.
    ''' </summary>
    Private NotInheritable Class UserFunction
        Public Name As String
        Public Parameters As New List(Of String)
        Public Body As New List(Of String)
    End Class

    ''' <summary>
    ''' Functions are stored by name without regard to case, and they are stored by index, so a
    ''' later definition with the same name replaces the earlier one.
    ''' </summary>
    Private ReadOnly _functions As New Dictionary(Of String, UserFunction)(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Holds the top-level variables: AddCode lines outside a function and ExecuteStatement write
    ''' them, and Eval reads them. Names ignore case, so "X" and "x" are the same variable.
    ''' </summary>
    Private ReadOnly _globals As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

    Public Property Language As String = "VBScript"
    Public Property AllowUI As Boolean = True
    Public Property Timeout As Integer = 10000

    ''' <summary>Forgets the code and variables added.</summary>
    Public Sub Reset()
        _functions.Clear()
        _globals.Clear()
    End Sub

    ''' <summary>Adds Function ... End Function definitions and global assignments.</summary>
    Public Sub AddCode(code As String)
        ' current is the function whose body is being gathered. While it is set, lines go into its
        ' body instead of running.
        Dim current As UserFunction = Nothing
        ' CR is removed first so that CRLF text and LF text split into the same lines.
        For Each raw In code.Replace(vbCr, "").Split(ControlChars.Lf)
            Dim line As String = raw.Trim()
            ' Only whole-line comments are skipped. A quote that comes after code stays part of
            ' the line.
            If line.Length = 0 OrElse line.StartsWith("'") Then Continue For
            ' Group 1 is the name and group 2 is the text inside the parentheses. Sub headers are
            ' read the same way as Function headers. For example, "Private Function Add(ByVal a,
            ' b)" gives Add with the text "ByVal a, b".
            Dim header = Regex.Match(line, "^(?:(?:Public|Private)\s+)?(?:Function|Sub)\s+(\w+)\s*(?:\((.*)\))?$", RegexOptions.IgnoreCase)
            If header.Success Then
                current = New UserFunction With {.Name = header.Groups(1).Value}
                ' Without parentheses, group 2 is empty and Split returns one empty piece, which
                ' the length test drops. For "ByVal a, b" the list becomes a, b.
                For Each p In header.Groups(2).Value.Split(","c)
                    Dim name As String = Regex.Replace(p.Trim(), "^(ByVal|ByRef)\s+", "", RegexOptions.IgnoreCase)
                    If name.Length > 0 Then current.Parameters.Add(name)
                Next
            ElseIf Regex.IsMatch(line, "^End\s+(Function|Sub)$", RegexOptions.IgnoreCase) Then
                ' A function is registered only when its End line is reached, so top-level lines
                ' above that point cannot call it.
                _functions(current.Name) = current
                current = Nothing
            ElseIf current IsNot Nothing Then
                current.Body.Add(line)
            Else
                ' Top-level lines run at once, in order, against _globals. An assignment can
                ' therefore use functions defined earlier in the same code.
                ExecuteStatement(line)
            End If
        Next
    End Sub

    ''' <summary>The value of a VBScript expression.</summary>
    Public Function Eval(expression As String) As Object
        ' Each call builds a new Evaluator over the live _globals, so values assigned by
        ' ExecuteStatement or AddCode are visible here.
        Return New Evaluator(Me, _globals).Evaluate(expression)
    End Function

    ''' <summary>Runs an assignment (name = expression) or evaluates a call.</summary>
    Public Sub ExecuteStatement(statement As String)
        Run(statement, _globals)
    End Sub

    ''' <summary>
    ''' ExecuteStatement calls this with _globals and CallUser calls it with a function's locals.
    ''' The dictionary passed in decides where an assignment is stored and which names the
    ''' expression can read.
    ''' </summary>
    Private Sub Run(statement As String, variables As Dictionary(Of String, Object))
        ' Matches "name = expr", including after a leading "Dim name:". Group 1 is the target and
        ' group 2 the expression. At statement level, "a = b" is therefore always an assignment
        ' and never a comparison.
        Dim assignment = Regex.Match(statement, "^(?:Dim\s+\w+\s*:\s*)?(\w+)\s*=(.*)$", RegexOptions.IgnoreCase)
        If assignment.Success AndAlso Not statement.TrimStart().StartsWith("(") Then
            ' The right side is evaluated before the store, so "x = x + 1" reads the old x.
            variables(assignment.Groups(1).Value) = New Evaluator(Me, variables).Evaluate(assignment.Groups(2).Value)
        ElseIf Not Regex.IsMatch(statement, "^Dim\s", RegexOptions.IgnoreCase) Then
            Call New Evaluator(Me, variables).Evaluate(statement)
        End If
    End Sub

    ''' <summary>
    ''' Runs a user function in a new scope that holds only its parameters and its own name, so
    ''' names in the body are not looked up in _globals. Missing arguments become Nothing and extra
    ''' arguments are ignored.
    ''' </summary>
    Private Function CallUser(f As UserFunction, args As Object()) As Object
        Dim locals As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i As Integer = 0 To f.Parameters.Count - 1
            locals(f.Parameters(i)) = If(i < args.Length, args(i), Nothing)
        Next
        ' The function's name starts as Nothing, and the body sets the result by assigning to it,
        ' as in "Add = a + b". A body that never assigns returns Nothing.
        locals(f.Name) = Nothing
        For Each statement In f.Body
            Run(statement, locals)
        Next
        Return locals(f.Name)
    End Function

    ''' <summary>A recursive-descent evaluator of VBScript expressions, with Visual Basic's late-bound operators.</summary>
    Private NotInheritable Class Evaluator
        Private ReadOnly _owner As VB6ScriptControl
        Private ReadOnly _variables As Dictionary(Of String, Object)
        ''' <summary>
        ''' These are the tokens of the text being evaluated and the index of the next unread one.
        ''' Every Parse method moves _pos forward through Accept or ParsePrimary.
        ''' </summary>
        Private _tokens As List(Of String)
        Private _pos As Integer

        Public Sub New(owner As VB6ScriptControl, variables As Dictionary(Of String, Object))
            _owner = owner
            _variables = variables
        End Sub

        ''' <summary>
        ''' Parsing starts at the lowest-precedence level. A token left over after a complete
        ''' expression, as in "1 2", raises error 1025.
        ''' </summary>
        Public Function Evaluate(text As String) As Object
            _tokens = Tokenize(text)
            _pos = 0
            Dim value As Object = ParseOr()
            If _pos < _tokens.Count Then Err.Raise(1025, , "Expected end of statement")
            Return value
        End Function

        ''' <summary>
        ''' A string token keeps its opening quote as a marker and drops the closing one, so
        ''' ParsePrimary can tell the string "true" from the keyword True. Date tokens keep both #
        ''' signs, numbers are runs of digits and dots, and names are letters, digits and
        ''' underscores.
        ''' </summary>
        Private Shared Function Tokenize(text As String) As List(Of String)
            Dim tokens As New List(Of String)()
            Dim i As Integer = 0
            Do While i < text.Length
                Dim c As Char = text(i)
                If Char.IsWhiteSpace(c) Then
                    i += 1
                ElseIf c = """"c Then
                    Dim sb As New System.Text.StringBuilder("""")
                    i += 1
                    Do While i < text.Length
                        If text(i) = """"c Then
                            ' A doubled quote inside a string stands for one literal quote: the
                            ' text "a""b" becomes the token "a"b and the value a"b.
                            If i + 1 < text.Length AndAlso text(i + 1) = """"c Then sb.Append(""""c) : i += 2 : Continue Do
                            Exit Do
                        End If
                        sb.Append(text(i)) : i += 1
                    Loop
                    tokens.Add(sb.ToString()) : i += 1
                ElseIf c = "#"c Then
                    Dim close As Integer = text.IndexOf("#"c, i + 1)
                    tokens.Add(text.Substring(i, close - i + 1)) : i = close + 1
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < text.Length AndAlso Char.IsDigit(text(i + 1))) Then
                    Dim start As Integer = i
                    Do While i < text.Length AndAlso (Char.IsDigit(text(i)) OrElse text(i) = "."c)
                        i += 1
                    Loop
                    tokens.Add(text.Substring(start, i - start))
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    Dim start As Integer = i
                    Do While i < text.Length AndAlso (Char.IsLetterOrDigit(text(i)) OrElse text(i) = "_"c)
                        i += 1
                    Loop
                    tokens.Add(text.Substring(start, i - start))
                ElseIf i + 1 < text.Length AndAlso {"<>", "<=", ">="}.Contains(text.Substring(i, 2)) Then
                    tokens.Add(text.Substring(i, 2)) : i += 2
                Else
                    tokens.Add(c.ToString()) : i += 1
                End If
            Loop
            Return tokens
        End Function

        Private Function Peek() As String
            ' At the end of the tokens Peek returns "". That matches no operator and makes
            ' ParsePrimary raise error 1002.
            Return If(_pos < _tokens.Count, _tokens(_pos), "")
        End Function

        ''' <summary>
        ''' Consumes the next token when it equals one of the options, ignoring case, and returns
        ''' the option as written. "OR" in the text therefore comes back as "Or" for the Select Case
        ''' callers. Returns Nothing when no option matches.
        ''' </summary>
        Private Function Accept(ParamArray options() As String) As String
            Dim t As String = Peek()
            For Each o In options
                If String.Equals(t, o, StringComparison.OrdinalIgnoreCase) Then
                    _pos += 1
                    Return o
                End If
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Precedence from lowest to highest is: Or/Xor, And, Not, comparisons, &amp;, + and -,
        ''' Mod, \, * and /, then signs and ^. Each level parses its operands at the next higher
        ''' level and loops left to right, so "a Or b Xor c" is (a Or b) Xor c.
        ''' </summary>
        Private Function ParseOr() As Object
            Dim left As Object = ParseAnd()
            Do
                Select Case Accept("Or", "Xor")
                    Case "Or" : left = Operators.OrObject(left, ParseAnd())
                    Case "Xor" : left = Operators.XorObject(left, ParseAnd())
                    Case Else : Return left
                End Select
            Loop
        End Function

        Private Function ParseAnd() As Object
            Dim left As Object = ParseNot()
            ' These operators follow Visual Basic's late-bound rules for mixed types. For example,
            ' And on two integers works bitwise.
            Do While Accept("And") IsNot Nothing
                left = Operators.AndObject(left, ParseNot())
            Loop
            Return left
        End Function

        Private Function ParseNot() As Object
            ' Not recurses on itself, so "Not Not x" works. Its operand is a whole comparison, so
            ' "Not a = b" means Not (a = b).
            If Accept("Not") IsNot Nothing Then Return Operators.NotObject(ParseNot())
            Return ParseComparison()
        End Function

        Private Function ParseComparison() As Object
            Dim left As Object = ParseConcat()
            Do
                ' Comparisons chain left to right: "1 < 2 = True" is (1 < 2) = True, which gives
                ' True.
                Dim op As String = Accept("=", "<>", "<", ">", "<=", ">=", "Is")
                If op Is Nothing Then Return left
                Dim right As Object = ParseConcat()
                Select Case op
                    ' The False argument selects binary comparison, so "a" = "A" is False.
                    Case "=" : left = Operators.CompareObjectEqual(left, right, False)
                    Case "<>" : left = Operators.CompareObjectNotEqual(left, right, False)
                    Case "<" : left = Operators.CompareObjectLess(left, right, False)
                    Case ">" : left = Operators.CompareObjectGreater(left, right, False)
                    Case "<=" : left = Operators.CompareObjectLessEqual(left, right, False)
                    Case ">=" : left = Operators.CompareObjectGreaterEqual(left, right, False)
                    ' Is compares references, so two Nothing operands give True.
                    Case "Is" : left = left Is right
                End Select
            Loop
        End Function

        Private Function ParseConcat() As Object
            Dim left As Object = ParseAdd()
            Do While Accept("&") IsNot Nothing
                left = Operators.ConcatenateObject(left, ParseAdd())
            Loop
            Return left
        End Function

        Private Function ParseAdd() As Object
            Dim left As Object = ParseMod()
            Do
                Select Case Accept("+", "-")
                    Case "+" : left = Operators.AddObject(left, ParseMod())
                    Case "-" : left = Operators.SubtractObject(left, ParseMod())
                    Case Else : Return left
                End Select
            Loop
        End Function

        ''' <summary>
        ''' Mod parses its operands through \, and \ parses through * and /. So "7 Mod 4 * 2" is 7
        ''' Mod 8, which is 7, and "7 \ 2 * 2" is 7 \ 4, which is 1.
        ''' </summary>
        Private Function ParseMod() As Object
            Dim left As Object = ParseIntDiv()
            Do While Accept("Mod") IsNot Nothing
                left = Operators.ModObject(left, ParseIntDiv())
            Loop
            Return left
        End Function

        Private Function ParseIntDiv() As Object
            Dim left As Object = ParseMul()
            Do While Accept("\") IsNot Nothing
                left = Operators.IntDivideObject(left, ParseMul())
            Loop
            Return left
        End Function

        Private Function ParseMul() As Object
            Dim left As Object = ParseUnary()
            Do
                Select Case Accept("*", "/")
                    Case "*" : left = Operators.MultiplyObject(left, ParseUnary())
                    Case "/" : left = Operators.DivideObject(left, ParseUnary())
                    Case Else : Return left
                End Select
            Loop
        End Function

        Private Function ParseUnary() As Object
            ' A sign applies to the whole power that follows it: "-2^2" parses 2^2 first and gives
            ' -4. Because ^ calls ParseUnary for its right side, "2^3^2" is 2^(3^2), which is 512.
            If Accept("-") IsNot Nothing Then Return Operators.NegateObject(ParseUnary())
            If Accept("+") IsNot Nothing Then Return ParseUnary()
            Dim value As Object = ParsePrimary()
            If Accept("^") IsNot Nothing Then value = Operators.ExponentObject(value, ParseUnary())
            Return value
        End Function

        Private Function ParsePrimary() As Object
            Dim t As String = Peek()
            If t.Length = 0 Then Err.Raise(1002, , "Syntax error")
            _pos += 1
            ' A parenthesised expression restarts at the lowest precedence level.
            If t = "(" Then
                Dim inner As Object = ParseOr()
                If Accept(")") Is Nothing Then Err.Raise(1006, , "Expected ')'")
                Return inner
            End If
            If t(0) = """"c Then Return t.Substring(1)
            ' The date between the # marks is read with the invariant culture.
            If t(0) = "#"c Then Return Date.Parse(t.Trim("#"c), CultureInfo.InvariantCulture)
            If Char.IsDigit(t(0)) OrElse t(0) = "."c Then
                ' A token with a dot becomes a Double. Otherwise it becomes an Integer when it
                ' fits and a Long when it does not: "42" gives Integer 42 and "3000000000" gives a
                ' Long.
                If t.Contains(".") Then Return Double.Parse(t, CultureInfo.InvariantCulture)
                Dim n As Long = Long.Parse(t, CultureInfo.InvariantCulture)
                Return If(n <= Integer.MaxValue, CObj(CInt(n)), CObj(n))
            End If
            Select Case t.ToLowerInvariant()
                Case "true" : Return True
                Case "false" : Return False
                ' Nothing and Empty both map to Nothing.
                Case "nothing", "empty" : Return Nothing
                Case "null" : Return DBNull.Value
            End Select
            Dim args As New List(Of Object)()
            ' Any other token is a name. A following "(" collects comma-separated arguments, and
            ' each argument is a full expression.
            If Accept("(") IsNot Nothing Then
                If Accept(")") Is Nothing Then
                    Do
                        args.Add(ParseOr())
                    Loop While Accept(",") IsNot Nothing
                    If Accept(")") Is Nothing Then Err.Raise(1006, , "Expected ')'")
                End If
            End If
            Dim value As Object = Nothing
            ' Names are looked up as a variable first, but only when no arguments were given, then
            ' as a user function, then as a built-in. Inside a user function its own name is a
            ' local, so "F" alone reads the return value being built, while "F(n - 1)" calls F
            ' again.
            If args.Count = 0 AndAlso _variables.TryGetValue(t, value) Then Return value
            Dim f As UserFunction = Nothing
            If _owner._functions.TryGetValue(t, f) Then Return _owner.CallUser(f, args.ToArray())
            Return CallBuiltIn(t, args.ToArray())
        End Function

        ''' <summary>
        ''' These are the Visual Basic modules searched, in this order, for any built-in not handled
        ''' by the Select Case in CallBuiltIn.
        ''' </summary>
        Private Shared ReadOnly s_modules As Type() = {GetType(Strings), GetType(Conversion), GetType(DateAndTime), GetType(Information), GetType(Interaction), GetType(Math)}

        ''' <summary>A VBScript function: the conversions, then Visual Basic's functions of the same name.</summary>
        Private Shared Function CallBuiltIn(name As String, args As Object()) As Object
            ' Names listed here are handled directly, and all other names fall through to the
            ' reflection search below.
            Select Case name.ToLowerInvariant()
                Case "cstr" : Return Conversions.ToString(args(0))
                Case "cint", "clng" : Return Conversions.ToInteger(args(0))
                Case "cdbl" : Return Conversions.ToDouble(args(0))
                Case "csng" : Return Conversions.ToSingle(args(0))
                Case "ccur" : Return Conversions.ToDecimal(args(0))
                Case "cbool" : Return Conversions.ToBoolean(args(0))
                Case "cdate" : Return VB6Methods.CDate6(args(0))
                Case "isnull" : Return VB6VariantMethods.IsNull6(args(0))
                Case "isempty" : Return VB6VariantMethods.IsEmpty6(args(0))
                Case "format" : Return VB6Methods.Format6(args(0), If(args.Length > 1, CStr(args(1)), ""))
                Case "date" : Return DateAndTime.Today
                Case "now" : Return DateAndTime.Now
                Case "time" : Return DateAndTime.TimeOfDay
                Case "round" : Return VB6Methods.Round6(args(0), If(args.Length > 1, CInt(args(1)), 0))
                Case "len" : Return VB6Methods.Len6(args(0))
            End Select
            ' Tries each public static method with this name in turn and invokes the first one
            ' whose parameters accept the arguments. For example, Left("abc", 2) binds to
            ' Strings.Left, converting 2 to Integer, and gives "ab".
            For Each t In s_modules
                For Each m In t.GetMethods(BindingFlags.Public Or BindingFlags.Static)
                    If Not String.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase) Then Continue For
                    Dim ps = m.GetParameters()
                    ' An overload is skipped when it has fewer parameters than there are
                    ' arguments, when a supplied argument would go to a ByRef parameter, or when a
                    ' required parameter would get no argument.
                    If args.Length > ps.Length OrElse ps.Take(args.Length).Any(Function(p) p.ParameterType.IsByRef) Then Continue For
                    If ps.Skip(args.Length).Any(Function(p) Not p.IsOptional) Then Continue For
                    Dim values(ps.Length - 1) As Object
                    Try
                        For i As Integer = 0 To ps.Length - 1
                            ' Parameters beyond the supplied arguments take their declared default
                            ' values.
                            values(i) = If(i < args.Length, Conversions.ChangeType(args(i), ps(i).ParameterType), ps(i).DefaultValue)
                        Next
                    Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException OrElse TypeOf ex Is OverflowException
                        ' A failed conversion moves on to the next overload. An exception thrown
                        ' by Invoke itself is not caught here.
                        Continue For
                    End Try
                    Return m.Invoke(Nothing, values)
                Next
            Next
            ' Error 13 is raised when no module method fits the name and arguments.
            Err.Raise(13, , "Type mismatch: '" & name & "'")
            Return Nothing
        End Function
    End Class

End Class
