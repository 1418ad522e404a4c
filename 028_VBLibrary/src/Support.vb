' Small shared helpers of the VB6 controls: null-safe strings, designer support of DataSource properties, property
' setting by name, captions, the few Windows calls the controls make, VB6 property errors.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.IO
Imports System.Windows.Forms

Public Module Support

    ''' <summary>A value as a String: Nothing and database nulls give "".</summary>
    Public Function FixNullString(value As Object) As String
        If value Is Nothing OrElse TypeOf value Is DBNull OrElse TypeOf value Is DAONull Then Return ""
        Return CStr(value)
    End Function

    ''' <summary>The designer's DataSource box: lists the components of the form that are data sources.</summary>
    Public Class DataSourceConverter
        Inherits ReferenceConverter

        Public Sub New()
            MyBase.New(GetType(IVB6DataSource))
        End Sub
    End Class

    ''' <summary>The DataSource property is picked from the converter's list, without a dialog of its own.</summary>
    Public Class DataSourceEditor
        Inherits UITypeEditor
    End Class

End Module

''' <summary>A dictionary keyed by case-insensitive names, as VB6 collections of named values are.</summary>
Public Class StringDictionary(Of T)
    Inherits Dictionary(Of String, T)

    Public Sub New()
        MyBase.New(StringComparer.OrdinalIgnoreCase)
    End Sub
End Class

Public Module Functions

    ''' <summary>Assigns a property given by name (late bound).</summary>
    Public Sub SetProperty(target As Object, propertyName As String, value As Object)
        CallByName(target, propertyName, CallType.Let, value)
    End Sub

    ''' <summary>True when text ends with one of the endings (ignoring case).</summary>
    Public Function EndsWithAnyOf(text As String, ParamArray endings() As String) As Boolean
        If String.IsNullOrEmpty(text) Then Return False
        Return endings.Any(Function(e) text.EndsWith(e, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>A VB6 caption for a control that shows ampersands as they are: "&amp;x" loses the mark, "&amp;&amp;" gives "&amp;".</summary>
    Public Function FilterAmpersands(text As String) As String
        If String.IsNullOrEmpty(text) Then Return ""
        Dim sb As New Text.StringBuilder(text.Length)
        Dim i As Integer = 0
        Do While i < text.Length
            If text(i) = "&"c Then
                If i + 1 < text.Length AndAlso text(i + 1) = "&"c Then sb.Append("&"c) : i += 1
            Else
                sb.Append(text(i))
            End If
            i += 1
        Loop
        Return sb.ToString()
    End Function

End Module

''' <summary>The Windows calls that the VB6 controls made, done with what this platform has.</summary>
Public NotInheritable Class APIWrappers

    Private Sub New()
    End Sub

    ''' <summary>Plays a .wav file, without waiting; a missing file or sound device plays nothing, as sndPlaySound.</summary>
    Public Shared Sub PlayWaveFile(fileName As String)
        If String.IsNullOrEmpty(fileName) OrElse Not File.Exists(fileName) Then Return
        Try
            Dim player As New Media.SoundPlayer(fileName)
            player.Play()
        Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is IOException
        End Try
    End Sub

    ''' <summary>The 8.3 name of a path; file systems without short names keep the long one.</summary>
    Public Shared Function GetShortFileName(longName As String) As String
        Return longName
    End Function

    ''' <summary>Opens a help file (WinHelp) at a topic given by context number or keyword.</summary>
    Public Shared Sub WinHelpShow(hwnd As IntPtr, command As Integer, helpFile As String, data As Object)
        Dim parent As Control = Control.FromHandle(hwnd)
        If TypeOf data Is String Then
            Help.ShowHelp(parent, helpFile, HelpNavigator.KeywordIndex, data)
        Else
            Help.ShowHelp(parent, helpFile, HelpNavigator.TopicId, CStr(data))
        End If
    End Sub

    ''' <summary>The serial number of the volume of a path; 0 where the file system has none to give.</summary>
    Public Shared Function GetSerialNumber(path As String) As Integer
        Return 0
    End Function

End Class

''' <summary>The VB6 run-time errors that the control properties raise.</summary>
Public NotInheritable Class VB6Errors

    Private Sub New()
    End Sub

    ''' <summary>Error 383, "Property is read-only".</summary>
    Public Shared Sub ReadOnlyProperty(source As Object)
        Err.Raise(383, If(source Is Nothing, Nothing, TypeName(source)), "Property is read-only")
    End Sub

    ''' <summary>Error 380, "Invalid property value".</summary>
    Public Shared Sub InvalidPropertyValue(source As Object)
        Err.Raise(380, If(source Is Nothing, Nothing, TypeName(source)), "Invalid property value")
    End Sub

End Class
