''' <summary>
''' Field names and order follow the Win32 OSVERSIONINFOEX record.
''' </summary>
Public Structure OSVERSIONINFOEX
    Implements ICloneable

    Public dwOSVersionInfoSize As Integer
    Public dwMajorVersion As Integer
    Public dwMinorVersion As Integer
    Public dwBuildNumber As Integer
    Public dwPlatformId As Integer
    ''' <summary>VB6's String * 128, marshalled as the 128 characters that the API writes in place.</summary>
    <VBFixedString(128), Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=128)>
    Public szCSDVersion As String
    Public wServicePackMajor As Short
    Public wServicePackMinor As Short
    Public wSuiteMask As Short
    Public wProductType As Byte
    Public wReserved As Byte

    ''' <summary>
    ''' A structure cannot declare a parameterless constructor, so the Boolean only selects this
    ''' overload and its value is ignored. A default instance keeps szCSDVersion as Nothing until
    ''' InitializeUDT runs.
    ''' </summary>
    Public Sub New(ByVal dummyArg As Boolean)
        InitializeUDT()
    End Sub

    Public Sub InitializeUDT()
        ' 128 characters, the length of the Win32 szCSDVersion field.
        szCSDVersion = Space(128)
    End Sub

    Public Function Clone() As OSVERSIONINFOEX
        ' Assigning Me copies every field (the text is immutable).
        Return Me
    End Function

    Private Function ICloneable_Clone() As Object Implements ICloneable.Clone
        Return Clone()
    End Function
End Structure
