' The Scripting runtime objects that the program used (Dictionary, FileSystemObject, Folder, File, TextStream) and
' VBScript's RegExp, over .NET.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>Scripting.Dictionary: values by key (text keys compared as CompareMode says), in the order added.</summary>
<VB6Object("Scripting.Dictionary", DefaultMember:="Item")>
Public Class VB6Dictionary
    Implements IEnumerable

    ''' <summary>
    ''' _keys keeps insertion order and _values does the lookups. Add, the Item setter, Remove and
    ''' RemoveAll change both together, and Count, Keys and Items read from _keys.
    ''' </summary>
    Private ReadOnly _keys As New List(Of Object)()
    ''' <summary>
    ''' This dictionary is replaced, not cleared, when CompareMode changes, because a Dictionary's
    ''' comparer is fixed when it is created.
    ''' </summary>
    Private _values As New Dictionary(Of Object, Object)(New KeyComparer(CompareMethod.Binary))
    Private _compareMode As CompareMethod = CompareMethod.Binary

    ''' <summary>
    ''' Two strings compare ordinally, or ignoring case in Text mode. Any other pair uses
    ''' Object.Equals, so Integer 1 and Long 1, or 1 and "1", are different keys.
    ''' </summary>
    Private NotInheritable Class KeyComparer
        Implements IEqualityComparer(Of Object)

        Private ReadOnly _text As Boolean

        Public Sub New(mode As CompareMethod)
            _text = (mode = CompareMethod.Text)
        End Sub

        Public Shadows Function Equals(x As Object, y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
            If TypeOf x Is String AndAlso TypeOf y Is String Then Return String.Equals(CStr(x), CStr(y), If(_text, StringComparison.OrdinalIgnoreCase, StringComparison.Ordinal))
            Return Object.Equals(x, y)
        End Function

        Public Shadows Function GetHashCode(obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
            ' In Text mode the hash comes from the upper-cased string, so "abc" and "ABC", which
            ' Equals treats as equal, land in the same bucket.
            If TypeOf obj Is String Then Return If(_text, CStr(obj).ToUpperInvariant(), CStr(obj)).GetHashCode()
            Return If(obj Is Nothing, 0, obj.GetHashCode())
        End Function
    End Class

    ''' <summary>How text keys compare (only while the dictionary is empty, as in VBScript).</summary>
    Public Property CompareMode As CompareMethod
        Get
            Return _compareMode
        End Get
        Set(value As CompareMethod)
            ' Once any key exists this raises error 5. When it succeeds the dictionary is empty,
            ' so swapping to a new comparer loses nothing.
            If _keys.Count > 0 Then Err.Raise(5)
            _compareMode = value
            _values = New Dictionary(Of Object, Object)(New KeyComparer(value))
        End Set
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return _keys.Count
        End Get
    End Property

    ''' <summary>The value of a key; reading a missing key adds it with an Empty value, as Scripting.Dictionary does.</summary>
    Default Public Property Item(key As Object) As Object
        Get
            Dim value As Object = Nothing
            ' For a missing key, TryGetValue leaves value as Nothing, the key is added with
            ' Nothing, and Nothing is returned. A later Exists on that key is True.
            If Not _values.TryGetValue(key, value) Then Add(key, Nothing)
            Return value
        End Get
        Set(value As Object)
            ' An existing key keeps its place in the order; only a new key is appended to _keys.
            If Not _values.ContainsKey(key) Then _keys.Add(key)
            _values(key) = value
        End Set
    End Property

    ''' <summary>Adds a key (error 457 when it is there already).</summary>
    Public Sub Add(key As Object, item As Object)
        ' Error 457 is raised before either collection changes, so a failed Add leaves the
        ' dictionary as it was.
        If _values.ContainsKey(key) Then Err.Raise(457, , "This key is already associated with an element of this collection")
        _keys.Add(key)
        _values.Add(key, item)
    End Sub

    Public Function Exists(key As Object) As Boolean
        Return _values.ContainsKey(key)
    End Function

    Public Sub Remove(key As Object)
        If Not _values.ContainsKey(key) Then Err.Raise(32811, , "Element not found")
        ' The index is found with the dictionary's own comparer, so in Text mode Remove "ABC"
        ' finds a key stored as "abc".
        Dim comparer = CType(_values.Comparer, IEqualityComparer(Of Object))
        _keys.RemoveAt(_keys.FindIndex(Function(k) comparer.Equals(k, key)))
        _values.Remove(key)
    End Sub

    Public Sub RemoveAll()
        _keys.Clear()
        _values.Clear()
    End Sub

    Public Function Keys() As Object()
        Return _keys.ToArray()
    End Function

    Public Function Items() As Object()
        Return _keys.Select(Function(k) _values(k)).ToArray()
    End Function

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' Enumerates a copy of the keys, so a For Each loop can Add or Remove keys without
        ' disturbing the enumeration.
        Return _keys.ToList().GetEnumerator()
    End Function

End Class

''' <summary>Scripting.FileSystemObject over System.IO (paths written with Windows separators are read as this platform's).</summary>
<VB6Object("Scripting.FileSystemObject")>
Public Class VB6FileSystemObject

    Public Function FileExists(fileSpec As String) As Boolean
        Return File.Exists(VB6Support.NativePath(fileSpec))
    End Function

    Public Function FolderExists(folderSpec As String) As Boolean
        Return Directory.Exists(VB6Support.NativePath(folderSpec))
    End Function

    Public Function GetFile(fileSpec As String) As VB6File
        If Not FileExists(fileSpec) Then Err.Raise(53, , "File not found")
        Return New VB6File(VB6Support.NativePath(fileSpec))
    End Function

    Public Function GetFolder(folderSpec As String) As VB6Folder
        If Not FolderExists(folderSpec) Then Err.Raise(76, , "Path not found")
        ' The spec is passed unconverted because VB6Folder's constructor applies NativePath
        ' itself.
        Return New VB6Folder(folderSpec)
    End Function

    Public Function GetDrive(driveSpec As String) As VB6Drive
        Return New VB6Drive(driveSpec)
    End Function

    ''' <summary>The drives (mounted file systems) of the machine.</summary>
    Public ReadOnly Property Drives As IEnumerable(Of VB6Drive)
        Get
            ' A new list of drives is built on each read.
            Return DriveInfo.GetDrives().Select(Function(d) New VB6Drive(d.Name)).ToList()
        End Get
    End Property

    Public Function GetExtensionName(path As String) As String
        ' "a.txt" gives "txt", and a name without an extension gives "".
        Return IO.Path.GetExtension(VB6Support.NativePath(path)).TrimStart("."c)
    End Function

    Public Function GetFileName(path As String) As String
        Return IO.Path.GetFileName(VB6Support.NativePath(path))
    End Function

    Public Function GetBaseName(path As String) As String
        Return IO.Path.GetFileNameWithoutExtension(VB6Support.NativePath(path))
    End Function

    Public Function GetParentFolderName(path As String) As String
        ' GetDirectoryName returns Nothing for a root path, and "" is returned in its place.
        Return If(IO.Path.GetDirectoryName(VB6Support.NativePath(path)), "")
    End Function

    Public Function BuildPath(path As String, name As String) As String
        Return IO.Path.Combine(VB6Support.NativePath(path), name)
    End Function

    Public Function CreateFolder(path As String) As VB6Folder
        Directory.CreateDirectory(VB6Support.NativePath(path))
        Return New VB6Folder(path)
    End Function

    Public Sub DeleteFile(fileSpec As String, Optional force As Boolean = False)
        File.Delete(VB6Support.NativePath(fileSpec))
    End Sub

    Public Sub CopyFile(source As String, destination As String, Optional overwrite As Boolean = True)
        File.Copy(VB6Support.NativePath(source), VB6Support.NativePath(destination), overwrite)
    End Sub

    ''' <summary>Opens a text file to read, write (creating it) or append; format TriState.True is Unicode, otherwise the code page.</summary>
    Public Function OpenTextFile(fileName As String, Optional ioMode As Scripting.IOMode = Scripting.IOMode.ForReading, Optional create As Boolean = False, Optional format As TriState = TriState.False) As VB6TextStream
        Dim path As String = VB6Support.NativePath(fileName)
        ' Only TriState.True selects UTF-16 (Encoding.Unicode). False and UseDefault both use
        ' AnsiEncoding.
        Dim encoding As Encoding = If(format = TriState.True, Encoding.Unicode, VB6Support.AnsiEncoding)
        Select Case ioMode
            Case Scripting.IOMode.ForReading
                ' When create is set, a missing file is created empty, so reading it starts at the
                ' end of the stream. Otherwise a missing file raises error 53.
                If Not File.Exists(path) Then
                    If Not create Then Err.Raise(53, , "File not found")
                    File.WriteAllText(path, "")
                End If
                Return New VB6TextStream(New StreamReader(path, encoding))
            Case Scripting.IOMode.ForAppending
                ' StreamWriter creates a missing file in both writing branches whatever create
                ' says. ForAppending keeps the existing content, and the other mode truncates it.
                Return New VB6TextStream(New StreamWriter(path, True, encoding))
            Case Else
                Return New VB6TextStream(New StreamWriter(path, False, encoding))
        End Select
    End Function

    Public Function CreateTextFile(fileName As String, Optional overwrite As Boolean = True, Optional unicode As Boolean = False) As VB6TextStream
        Dim path As String = VB6Support.NativePath(fileName)
        ' Error 58 is raised only when overwrite is False and the file exists. Otherwise the
        ' StreamWriter truncates any existing file.
        If Not overwrite AndAlso File.Exists(path) Then Err.Raise(58, , "File already exists")
        Return New VB6TextStream(New StreamWriter(path, False, If(unicode, Encoding.Unicode, VB6Support.AnsiEncoding)))
    End Function

End Class

''' <summary>Scripting's Folder: a folder of the file system.</summary>
<VB6Object("Scripting.Folder")>
Public Class VB6Folder
    Private ReadOnly _info As DirectoryInfo

    Public Sub New(path As String)
        _info = New DirectoryInfo(VB6Support.NativePath(path))
    End Sub

    Public ReadOnly Property Path As String
        Get
            Return _info.FullName
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return _info.Name
        End Get
    End Property

    Public ReadOnly Property IsRootFolder As Boolean
        Get
            ' A root folder has no Parent.
            Return _info.Parent Is Nothing
        End Get
    End Property

    Public ReadOnly Property ParentFolder As VB6Folder
        Get
            Return If(_info.Parent Is Nothing, Nothing, New VB6Folder(_info.Parent.FullName))
        End Get
    End Property

    Public ReadOnly Property Files As List(Of VB6File)
        Get
            ' Files and SubFolders list the folder as it is at each read, and the lists are not
            ' kept up to date.
            Return _info.GetFiles().Select(Function(f) New VB6File(f.FullName)).ToList()
        End Get
    End Property

    Public ReadOnly Property SubFolders As List(Of VB6Folder)
        Get
            Return _info.GetDirectories().Select(Function(d) New VB6Folder(d.FullName)).ToList()
        End Get
    End Property

    Public ReadOnly Property DateCreated As Date
        Get
            Return _info.CreationTime
        End Get
    End Property

    Public ReadOnly Property DateLastModified As Date
        Get
            Return _info.LastWriteTime
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Path
    End Function
End Class

''' <summary>Scripting's File: a file of the file system.</summary>
<VB6Object("Scripting.File", DefaultMember:="Path")>
Public Class VB6File
    Private ReadOnly _info As FileInfo

    Public Sub New(path As String)
        _info = New FileInfo(VB6Support.NativePath(path))
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _info.Name
        End Get
    End Property

    Public ReadOnly Property Path As String
        Get
            Return _info.FullName
        End Get
    End Property

    Public ReadOnly Property Size As Long
        Get
            Return _info.Length
        End Get
    End Property

    Public ReadOnly Property DateLastModified As Date
        Get
            Return _info.LastWriteTime
        End Get
    End Property

    Public ReadOnly Property DateCreated As Date
        Get
            Return _info.CreationTime
        End Get
    End Property

    Public ReadOnly Property ParentFolder As VB6Folder
        Get
            Return New VB6Folder(_info.DirectoryName)
        End Get
    End Property

    Public Sub Delete(Optional force As Boolean = False)
        _info.Delete()
    End Sub

    Public Overrides Function ToString() As String
        Return Path
    End Function
End Class

''' <summary>Scripting's TextStream: a text file read or written line by line or whole.</summary>
<VB6Object("Scripting.TextStream")>
Public Class VB6TextStream
    ''' <summary>
    ''' Only one of _reader and _writer is set, depending on which constructor was used. Reading
    ''' members use _reader and writing members use _writer.
    ''' </summary>
    Private ReadOnly _reader As TextReader
    Private ReadOnly _writer As TextWriter
    ''' <summary>
    ''' _line starts at 1 and is advanced by ReadLine, SkipLine and WriteLine. Read, ReadAll and
    ''' Write leave it unchanged.
    ''' </summary>
    Private _line As Integer = 1

    Friend Sub New(reader As TextReader)
        _reader = reader
    End Sub

    Friend Sub New(writer As TextWriter)
        _writer = writer
    End Sub

    Public ReadOnly Property AtEndOfStream As Boolean
        Get
            ' TextReader.Peek returns -1 when no character is left to read.
            Return _reader.Peek() < 0
        End Get
    End Property

    Public ReadOnly Property Line As Integer
        Get
            Return _line
        End Get
    End Property

    Public Function ReadLine() As String
        _line += 1
        Return _reader.ReadLine()
    End Function

    Public Function ReadAll() As String
        Return _reader.ReadToEnd()
    End Function

    Public Function Read(characters As Integer) As String
        ' Reads up to characters chars. Near the end of the file it returns fewer, and "" when
        ' nothing is left.
        Dim buffer(characters - 1) As Char
        Dim n As Integer = _reader.Read(buffer, 0, characters)
        Return New String(buffer, 0, n)
    End Function

    Public Sub SkipLine()
        ReadLine()
    End Sub

    Public Sub Write(text As String)
        _writer.Write(text)
    End Sub

    Public Sub WriteLine(Optional text As String = "")
        ' Lines always end with CRLF, whatever the platform.
        _writer.Write(text & vbCrLf)
        _line += 1
    End Sub

    Public Sub Close()
        ' Disposes whichever of the reader or writer exists; disposing a writer also flushes it.
        If _reader IsNot Nothing Then _reader.Dispose()
        If _writer IsNot Nothing Then _writer.Dispose()
    End Sub
End Class

''' <summary>VBScript's RegExp: Pattern, Global, IgnoreCase; Test, Replace and Execute.</summary>
<VB6Object("VBScript.RegExp")>
Public Class VB6RegExp
    Public Property Pattern As String = ""
    Public Property [Global] As Boolean
    Public Property IgnoreCase As Boolean
    Public Property MultiLine As Boolean

    ''' <summary>
    ''' A new Regex is built from the current properties on every call, so a change to Pattern,
    ''' IgnoreCase or MultiLine applies to the next Test, Replace or Execute. Global is not a regex
    ''' option: Replace and Execute apply it themselves.
    ''' </summary>
    Private Function Build() As Regex
        Dim options As RegexOptions = RegexOptions.None
        If IgnoreCase Then options = options Or RegexOptions.IgnoreCase
        If MultiLine Then options = options Or RegexOptions.Multiline
        Return New Regex(Pattern, options)
    End Function

    Public Function Test(text As String) As Boolean
        Return Build().IsMatch(If(text, ""))
    End Function

    ''' <summary>Replaces the first match, or every match when Global is set ($1... name the groups).</summary>
    Public Function Replace(text As String, replaceWith As String) As String
        ' A count of -1 replaces every match and a count of 1 replaces only the first. Nothing for
        ' text or replaceWith is treated as "".
        Return Build().Replace(If(text, ""), If(replaceWith, ""), If([Global], -1, 1))
    End Function

    Public Function Execute(text As String) As List(Of Match)
        Dim matches = Build().Matches(If(text, "")).Cast(Of Match)()
        ' Without Global the list holds at most the first match.
        Return If([Global], matches.ToList(), matches.Take(1).ToList())
    End Function
End Class
