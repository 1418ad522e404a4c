' VB6's global objects (Screen, App, Printer, Printers, Forms) and resource functions, reachable without qualification
' from every part: the module is in the global namespace.
Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports VBLibrary

Namespace Global

    Public Module VisualBasic6_Support

        Public ReadOnly Property Screen6 As VB6Screen = New VB6Screen()

        Public ReadOnly Property App6 As VB6App = New VB6App()

        Private s_printer As VB6Printer

        ''' <summary>The current printer (the system's default until the program picks another).</summary>
        Public Property Printer6 As VB6Printer
            Get
                If s_printer Is Nothing Then s_printer = New VB6Printer()
                Return s_printer
            End Get
            Set(value As VB6Printer)
                s_printer = value
            End Set
        End Property

        Public ReadOnly Property Printers6 As VB6Printers = New VB6Printers()

        Public ReadOnly Property Forms6 As VB6Forms = New VB6Forms()

        ''' <summary>VB6 LoadResData: the bytes of a resource of the program (error 326 when it has none by that name).</summary>
        Public Function LoadResData6(id As Object, type As Object) As Byte()
            Dim data As Object = FindResource(CStr(id), CStr(type))
            If TypeOf data Is Byte() Then Return CType(data, Byte())
            If TypeOf data Is String Then Return System.Text.Encoding.Default.GetBytes(CStr(data))
            If TypeOf data Is IO.Stream Then
                Using ms As New IO.MemoryStream()
                    CType(data, IO.Stream).CopyTo(ms)
                    Return ms.ToArray()
                End Using
            End If
            Err.Raise(326, , "Resource with identifier '" & CStr(id) & "' not found")
            Return Nothing
        End Function

        ''' <summary>VB6 LoadResPicture: an image resource of the program.</summary>
        Public Function LoadResPicture6(id As Object, type As Integer) As Image
            Dim data As Object = FindResource(CStr(id), Nothing)
            If TypeOf data Is Image Then Return CType(data, Image)
            If TypeOf data Is Icon Then Return CType(data, Icon).ToBitmap()
            If TypeOf data Is Byte() Then Return Image.FromStream(New IO.MemoryStream(CType(data, Byte())))
            Err.Raise(326, , "Resource with identifier '" & CStr(id) & "' not found")
            Return Nothing
        End Function

        ''' <summary>VB6 LoadResString: a string resource of the program.</summary>
        Public Function LoadResString6(id As Object) As String
            Dim data As Object = FindResource(CStr(id), Nothing)
            If TypeOf data Is String Then Return CStr(data)
            Err.Raise(326, , "Resource with identifier '" & CStr(id) & "' not found")
            Return Nothing
        End Function

        ''' <summary>
        ''' A resource of the program's assemblies by name: an entry of their resource tables (named id, or type_id),
        ''' or an embedded file whose name ends with id (or type.id).
        ''' </summary>
        Private Function FindResource(id As String, type As String) As Object
            Dim names As New List(Of String) From {id}
            If Not String.IsNullOrEmpty(type) Then names.Insert(0, type & "_" & id)
            For Each asm In ProgramAssemblies()
                For Each res In asm.GetManifestResourceNames()
                    If res.EndsWith(".resources", StringComparison.OrdinalIgnoreCase) Then
                        Dim rm As New Resources.ResourceManager(res.Substring(0, res.Length - ".resources".Length), asm)
                        For Each name In names
                            Dim value As Object = Nothing
                            Try
                                value = rm.GetObject(name)
                            Catch ex As Resources.MissingManifestResourceException
                            End Try
                            If value IsNot Nothing Then Return value
                        Next
                    ElseIf res.EndsWith("." & id, StringComparison.OrdinalIgnoreCase) OrElse res.Equals(id, StringComparison.OrdinalIgnoreCase) Then
                        Return asm.GetManifestResourceStream(res)
                    End If
                Next
            Next
            Return Nothing
        End Function

        Private Iterator Function ProgramAssemblies() As IEnumerable(Of Assembly)
            Dim entry As Assembly = Assembly.GetEntryAssembly()
            If entry IsNot Nothing Then Yield entry
            For Each asm In AppDomain.CurrentDomain.GetAssemblies()
                If asm IsNot entry AndAlso Not asm.IsDynamic AndAlso Not asm.GlobalAssemblyCache Then Yield asm
            Next
        End Function

    End Module

End Namespace
