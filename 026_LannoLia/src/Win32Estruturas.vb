' The Win32 records that modWIN32's Declares and their callers pass, laid out as the 32-bit Windows API has them.

Public Structure POINTAPI
    Public x As Integer
    Public y As Integer
End Structure

''' <summary>
''' Edges of the rectangle; its width is Right - Left and its height Bottom - Top, so Left 10 and
''' Right 110 give a width of 100.
''' </summary>
Public Structure RECT
    Public Left As Integer
    Public Top As Integer
    Public Right As Integer
    Public Bottom As Integer
End Structure

Public Structure MSG
    Public hwnd As Integer
    Public message As Integer
    Public wParam As Integer
    Public lParam As Integer
    Public time As Integer
    ''' <summary>
    ''' Cursor position, in screen coordinates, at the moment the message was posted.
    ''' </summary>
    Public pt As POINTAPI
End Structure

Public Structure PROCESS_INFORMATION
    Public hProcess As Integer
    Public hThread As Integer
    Public dwProcessId As Integer
    Public dwThreadId As Integer
End Structure

Public Structure STARTUPINFO
    ''' <summary>
    ''' CreateProcess reads the structure's size from cb, so it must be set before the call.
    ''' </summary>
    Public cb As Integer
    Public lpReserved As String
    Public lpDesktop As String
    Public lpTitle As String
    Public dwX As Integer
    Public dwY As Integer
    Public dwXSize As Integer
    Public dwYSize As Integer
    Public dwXCountChars As Integer
    Public dwYCountChars As Integer
    Public dwFillAttribute As Integer
    Public dwFlags As Integer
    ''' <summary>
    ''' Windows reads this only when dwFlags includes STARTF_USESHOWWINDOW.
    ''' </summary>
    Public wShowWindow As Short
    Public cbReserved2 As Short
    Public lpReserved2 As Integer
    ''' <summary>
    ''' These three handles are used only when dwFlags includes STARTF_USESTDHANDLES.
    ''' </summary>
    Public hStdInput As Integer
    Public hStdOutput As Integer
    Public hStdError As Integer
End Structure

Public Structure SYSTEM_INFO
    Public dwOemID As Integer
    Public dwPageSize As Integer
    Public lpMinimumApplicationAddress As Integer
    Public lpMaximumApplicationAddress As Integer
    Public dwActiveProcessorMask As Integer
    Public dwNumberOfProcessors As Integer
    Public dwProcessorType As Integer
    Public dwAllocationGranularity As Integer
    Public dwReserved As Integer
End Structure

''' <summary>
''' The level-1 record that StartDocPrinter takes; when pOutputFile is Nothing, the job goes to the
''' printer's port.
''' </summary>
Public Structure DOC_INFO_1
    Public pDocName As String
    Public pOutputFile As String
    Public pDatatype As String
End Structure
