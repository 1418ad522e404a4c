' Conversions between VB6 and .NET values: OLE colors, fonts, dates as numbers, byte arrays, null strings.
Imports System.Drawing
Imports System.Text

Public Module VB6Support

    ''' <summary>True while a message box or common dialog of the run-time is open.</summary>
    Public Property IsMsgBoxActive As Boolean

    ''' <summary>
    ''' VB6 OLE color to Color: &amp;H8000000n are the system colors (n = GetSysColor index), others are &amp;HBBGGRR.
    ''' </summary>
    Public Function FromOleColor6(oleColor As Object) As Color
        Dim value As Integer = CInt(CLng(oleColor) << 32 >> 32) ' the low 32 bits, signed: &H80000014 as Integer or Long
        If (value And &H80000000) <> 0 Then
            Select Case value And &HFF
                Case 0 : Return SystemColors.ScrollBar
                Case 1 : Return SystemColors.Desktop
                Case 2 : Return SystemColors.ActiveCaption
                Case 3 : Return SystemColors.InactiveCaption
                Case 4 : Return SystemColors.Menu
                Case 5 : Return SystemColors.Window
                Case 6 : Return SystemColors.WindowFrame
                Case 7 : Return SystemColors.MenuText
                Case 8 : Return SystemColors.WindowText
                Case 9 : Return SystemColors.ActiveCaptionText
                Case 10 : Return SystemColors.ActiveBorder
                Case 11 : Return SystemColors.InactiveBorder
                Case 12 : Return SystemColors.AppWorkspace
                Case 13 : Return SystemColors.Highlight
                Case 14 : Return SystemColors.HighlightText
                Case 15 : Return SystemColors.Control
                Case 16 : Return SystemColors.ControlDark
                Case 17 : Return SystemColors.GrayText
                Case 18 : Return SystemColors.ControlText
                Case 19 : Return SystemColors.InactiveCaptionText
                Case 20 : Return SystemColors.ControlLightLight
                Case 21 : Return SystemColors.ControlDarkDark
                Case 22 : Return SystemColors.ControlLight
                Case 23 : Return SystemColors.InfoText
                Case 24 : Return SystemColors.Info
                Case Else : Return SystemColors.Control
            End Select
        End If
        Return ColorTranslator.FromOle(value)
    End Function

    ''' <summary>Color to VB6 OLE color (&amp;HBBGGRR, or the system color's &amp;H8000000n).</summary>
    Public Function ToOleColor6(color As Color) As Integer
        If color.IsSystemColor Then
            For index As Integer = 0 To 24
                If FromOleColor6(&H80000000 Or index) = color Then Return &H80000000 Or index
            Next
        End If
        Return ColorTranslator.ToOle(color)
    End Function

    Public Function FontChangeName6(font As Font, name As String) As Font
        Return New Font(name, font.Size, font.Style, font.Unit, font.GdiCharSet)
    End Function

    Public Function FontChangeSize6(font As Font, size As Single) As Font
        Return New Font(font.FontFamily, size, font.Style, font.Unit, font.GdiCharSet)
    End Function

    Public Function FontChangeBold6(font As Font, bold As Boolean) As Font
        Return New Font(font, If(bold, font.Style Or FontStyle.Bold, font.Style And Not FontStyle.Bold))
    End Function

    Public Function FontChangeItalic6(font As Font, italic As Boolean) As Font
        Return New Font(font, If(italic, font.Style Or FontStyle.Italic, font.Style And Not FontStyle.Italic))
    End Function

    Public Function FontChangeStyle6(font As Font, style As FontStyle, value As Boolean) As Font
        Return New Font(font, If(value, font.Style Or style, font.Style And Not style))
    End Function

    ''' <summary>VB6 Default of a button: whether Enter clicks it on its form.</summary>
    Public Function GetButtonDefaultProperty(button As Windows.Forms.Control) As Boolean
        Dim f = button.FindForm()
        Return f IsNot Nothing AndAlso f.AcceptButton Is button
    End Function

    Public Sub SetButtonDefaultProperty(button As Windows.Forms.Control, value As Boolean)
        Dim f = button.FindForm()
        If f Is Nothing Then Return
        If value Then
            f.AcceptButton = CType(button, Windows.Forms.IButtonControl)
        ElseIf f.AcceptButton Is button Then
            f.AcceptButton = Nothing
        End If
    End Sub

    ''' <summary>VB6 Cancel of a button: whether Esc clicks it on its form.</summary>
    Public Function GetButtonCancelProperty(button As Windows.Forms.Control) As Boolean
        Dim f = button.FindForm()
        Return f IsNot Nothing AndAlso f.CancelButton Is button
    End Function

    Public Sub SetButtonCancelProperty(button As Windows.Forms.Control, value As Boolean)
        Dim f = button.FindForm()
        If f Is Nothing Then Return
        If value Then
            f.CancelButton = CType(button, Windows.Forms.IButtonControl)
        ElseIf f.CancelButton Is button Then
            f.CancelButton = Nothing
        End If
    End Sub

    ''' <summary>A value as text: Nothing, Null and Empty give "".</summary>
    Public Function FixNullString6(value As Object) As String
        value = UnwrapValue(value)
        If value Is Nothing OrElse TypeOf value Is DBNull Then Return ""
        Return CStr(value)
    End Function

    ''' <summary>A String that is never Nothing.</summary>
    Public Function FixNullString0(value As String) As String
        Return If(value, "")
    End Function

    ''' <summary>A copy of an array (of its elements too, when they can be cloned and deep is True).</summary>
    Public Function CloneArray6(value As Object, Optional deep As Boolean = True) As Object
        Dim arr = TryCast(value, Array)
        If arr Is Nothing Then Return value
        Dim copy = CType(arr.Clone(), Array)
        If deep AndAlso copy.Rank = 1 Then
            For i As Integer = copy.GetLowerBound(0) To copy.GetUpperBound(0)
                Dim item = TryCast(copy.GetValue(i), ICloneable)
                If item IsNot Nothing Then copy.SetValue(item.Clone(), i)
            Next
        End If
        Return copy
    End Function

    Public Function CloneArray6(Of T)(value As T(), Optional deep As Boolean = True) As T()
        Return CType(CloneArray6(CObj(value), deep), T())
    End Function

    ''' <summary>The bytes behind a VB6 string: a byte array as it is, a String as its UTF-16 bytes.</summary>
    Public Function StringToByteArray6(value As Object) As Byte()
        Dim bytes = TryCast(value, Byte())
        If bytes IsNot Nothing Then Return bytes
        Return Encoding.Unicode.GetBytes(FixNullString6(value))
    End Function

    Public Function DateToDouble6(value As Date) As Double
        Return value.ToOADate()
    End Function

    Public Function DoubleToDate6(value As Double) As Date
        Return Date.FromOADate(value)
    End Function

    Public Function BitmapToIcon6(image As Image) As Icon
        If image Is Nothing Then Return Nothing
        Using bmp As New Bitmap(image)
            Return CType(Icon.FromHandle(bmp.GetHicon()).Clone(), Icon)
        End Using
    End Function

    ''' <summary>The value inside the run-time's wrappers: Null as DBNull, Empty as Nothing, fixed strings as text.</summary>
    Friend Function UnwrapValue(value As Object) As Object
        Dim v = TryCast(value, VB6Variant)
        If v IsNot Nothing Then Return If(v.IsEmpty, Nothing, v.Value)
        Dim fs = TryCast(value, VB6FixedString)
        If fs IsNot Nothing Then Return fs.Value
        If TypeOf value Is DAONull Then Return DBNull.Value
        Return value
    End Function

    ''' <summary>The code page of VB6's byte strings (Windows-1252, the Latin code page of the program's texts).</summary>
    Friend ReadOnly Property AnsiEncoding As Encoding
        Get
            Try
                Return Encoding.GetEncoding(1252)
            Catch ex As ArgumentException
                Return Encoding.GetEncoding(28591)
            End Try
        End Get
    End Property

    ''' <summary>A path written with Windows separators, as this platform reads it.</summary>
    Friend Function NativePath(path As String) As String
        If path Is Nothing Then Return ""
        If IO.Path.DirectorySeparatorChar <> "\"c Then path = path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        Return path
    End Function

End Module
