' Gathers the program's Win32 interop declarations and its shared value types. The modWIN32 module
' declares functions from user32, kernel32, gdi32, shell32, secur32 and IpHlpApi, together with
' Win32 constants. Declare statements that have no Ansi/Unicode keyword use VB's default ANSI
' string marshaling. The structures and enums that follow are plain value types carrying report,
' printer, document, menu, permission and query settings, and every one except typBotaoPadrao
' carries a VB6ObjectAttribute name. Boolean fields marked VariantBool are marshaled as the
' two-byte COM Boolean when they are passed outside .NET.
Imports System.Runtime.InteropServices
Imports VBLibrary
''' <summary>
''' As a Module, every declaration here is shared and can be called without qualification, for
''' example GetTickCount() rather than modWIN32.GetTickCount().
''' </summary>
Public Module modWIN32

    ''' <summary>
    ''' Index for GetSystemMetrics (0x1000); the call returns nonzero when the process is running in
    ''' a Remote Desktop session.
    ''' </summary>
    Public Const SM_REMOTESESSION As Short = 4096

    ''' <summary>
    ''' Flags for mouse_event: sending LEFTDOWN and then LEFTUP produces one left click at the
    ''' cursor, and sending LEFTDOWN alone leaves the button held down.
    ''' </summary>
    Public Const MOUSEEVENTF_LEFTDOWN As Short = &H2
    Public Const MOUSEEVENTF_LEFTUP As Short = &H4
    ''' <summary>
    ''' Special hWndInsertAfter values for SetWindowPos: -1 keeps a window above all non-topmost
    ''' windows, and -2 moves it back behind the topmost ones; as Short values they widen to the
    ''' Integer parameter with their sign kept.
    ''' </summary>
    Public Const HWND_NOTOPMOST As Short = -2
    Public Const HWND_TOPMOST As Short = -1

    ''' <summary>
    ''' Extended-style bit read through GetWindowLong with GWL_EXSTYLE; (style And WS_EX_TOPMOST)
    ''' &lt;&gt; 0 tells whether a window is topmost.
    ''' </summary>
    Public Const WS_EX_TOPMOST As Integer = &H8
    '.Windows Messages
    Public Const WM_KEYFIRST As Short = &H100
    ''' <summary>
    ''' WM_KEYFIRST..WM_KEYLAST (0x100 to 0x108) bound the keyboard messages and can be passed as
    ''' PeekMessage's minimum and maximum filter so that only key input is pulled from the queue.
    ''' </summary>
    Public Const WM_KEYLAST As Short = &H108


    ''' <summary>
    ''' At 0x201 this lies above WM_KEYLAST (0x108), so a keyboard-only PeekMessage filter never
    ''' removes it.
    ''' </summary>
    Public Const WM_LBUTTONDOWN As Short = &H201

    ''' <summary>
    ''' Index -20 selects the extended style for GetWindowLong/SetWindowLong; SetWindowLong replaces
    ''' the whole style word, so read the current value, apply Or or And Not to the bit, and write
    ''' the result back.
    ''' </summary>
    Public Const GWL_EXSTYLE As Short = (-20)

    ''' <summary>
    ''' Priority flag for the dwCreationFlags argument of CreateProcessA.
    ''' </summary>
    Public Const NORMAL_PRIORITY_CLASS As Integer = &H20
    ''' <summary>
    ''' WaitForSingleObject returns this value when dwMilliseconds elapses before the handle is
    ''' signalled; 0 means the object was signalled in time.
    ''' </summary>
    Public Const WAIT_TIMEOUT As Short = 258

    ''' <summary>
    ''' Folder id for SHGetSpecialFolderPath that selects the user's Documents folder.
    ''' </summary>
    Public Const CSIDL_PERSONAL As Short = 5

    ''' <summary>
    ''' PeekMessage wRemoveMsg flag: with it the message is taken off the queue, and with 0 the
    ''' message stays and will be seen again.
    ''' </summary>
    Public Const PM_REMOVE As Short = &H1
    ''' <summary>
    ''' Predefined registry root handles; as VB Integer literals, &amp;H80000002 and &amp;H80000001
    ''' are negative (-2147483646 and -2147483647), which is the same 32-bit pattern Windows
    ''' expects.
    ''' </summary>
    Public Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Public Const HKEY_CURRENT_USER As Integer = &H80000001

    ''' <summary>
    ''' ClientToScreen and ScreenToClient convert the ByRef POINTAPI in place, so after the call the
    ''' caller's variable holds the converted coordinates.
    ''' </summary>
    Public Declare Function ClientToScreen Lib "user32" (ByVal hWnd As Integer, ByRef lpPoint As POINTAPI) As Integer

    ''' <summary>
    ''' Releases one kernel handle; each handle returned in PROCESS_INFORMATION needs its own call,
    ''' or it stays open until the process ends.
    ''' </summary>
    Public Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer

    ''' <summary>
    ''' A nonzero return means the process started and PROCESS_INFORMATION holds its process and
    ''' thread handles; a usual sequence is WaitForSingleObject on the process handle, then
    ''' GetExitCodeProcess, then CloseHandle on both handles.
    ''' </summary>
    Public Declare Function CreateProcessA Lib "kernel32" (ByVal lpApplicationName As String, ByVal lpCommandLine As String, ByVal lpProcessAttributes As Integer, ByVal lpThreadAttributes As Integer, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As String, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer

    ''' <summary>
    ''' wFlags decides whether nPosition is read as a command id or as a zero-based position, for
    ''' example in a menu obtained from GetSystemMenu.
    ''' </summary>
    Public Declare Function DeleteMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer

    Public Declare Function DrawIcon Lib "user32" (ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal hIcon As Integer) As Integer

    ''' <summary>
    ''' fEnable 0 blocks mouse and keyboard input to the window, and any nonzero value restores it.
    ''' </summary>
    Public Declare Function EnableWindow Lib "user32" (ByVal hWnd As Integer, ByVal fEnable As Integer) As Integer

    ''' <summary>
    ''' Either argument may be Nothing to match any class or any title; the result is 0 when no
    ''' top-level window matches.
    ''' </summary>
    Public Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    ''' <summary>
    ''' nSize goes in as the buffer length and comes back as the number of characters written, so
    ''' lpBuffer must be pre-filled to that length and then cut with Left(buffer, nSize).
    ''' </summary>
    Public Declare Function GetComputerName Lib "kernel32" Alias "GetComputerNameA" (ByVal lpBuffer As String, ByRef nSize As Integer) As Integer

    ''' <summary>
    ''' Follows the same in/out size rule as GetComputerName; NameType chooses which form of the
    ''' name is returned.
    ''' </summary>
    Public Declare Function GetComputerNameEx Lib "kernel32" Alias "GetComputerNameExA" (ByVal NameType As Integer, ByVal lpBuffer As String, ByRef lpnSize As Integer) As Integer

    Public Declare Function GetCursorPos Lib "user32" (ByRef lpPoint As POINTAPI) As Integer

    ''' <summary>
    ''' lpExitCode receives 259 (STILL_ACTIVE) while the process is still running, so read it only
    ''' after WaitForSingleObject reports that the process has finished.
    ''' </summary>
    Public Declare Function GetExitCodeProcess Lib "kernel32" (ByVal hProcess As Integer, ByRef lpExitCode As Integer) As Integer

    Public Declare Function GetFocus Lib "user32" () As Integer

    ''' <summary>
    ''' Passing the first element of a Byte array ByRef lets the table be written into that array.
    ''' If the buffer is too small the call fails and pdwSize returns the size needed, so call once
    ''' to size the array and again to fill it; a nonzero bOrder sorts the entries.
    ''' </summary>
    Public Declare Function GetIpAddrTable Lib "IpHlpApi" (ByRef pIPAddrTable As Byte, ByRef pdwSize As Integer, ByVal bOrder As Integer) As Integer

    ''' <summary>
    ''' The result is negative (high bit set) while the key is down, so GetKeyState(k) &lt; 0 tests
    ''' for a pressed key; bit 0 reflects the toggle state of keys such as Caps Lock.
    ''' </summary>
    Public Declare Function GetKeyState Lib "user32" (ByVal nVirtKey As Integer) As Short

    Public Declare Function GetMenu Lib "user32" (ByVal hWnd As Integer) As Integer

    ''' <summary>
    ''' Together with GetMenuItemID and GetMenuString this walks a menu: count the items, take each
    ''' position's id (-1 marks a submenu, whose handle GetSubMenu returns), and copy its caption
    ''' into a buffer pre-sized to nMaxCount characters.
    ''' </summary>
    Public Declare Function GetMenuItemCount Lib "user32" (ByVal hMenu As Integer) As Integer

    Public Declare Function GetMenuItemID Lib "user32" (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer

    Public Declare Function GetMenuString Lib "user32" Alias "GetMenuStringA" (ByVal hMenu As Integer, ByVal wIDItem As Integer, ByVal lpString As String, ByVal nMaxCount As Integer, ByVal wFlag As Integer) As Integer

    Public Declare Function GetParent Lib "user32" (ByVal hWnd As Integer) As Integer

    ''' <summary>
    ''' Fills the buffer with section names, each ending in a null character and the list ending in
    ''' a second null; splitting on Chr(0) and dropping the empty trailing entries gives the names.
    ''' </summary>
    Public Declare Function GetPrivateProfileSectionNames Lib "kernel32" Alias "GetPrivateProfileSectionNamesA" (ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Returns the number of characters copied, so Left(buffer, result) is the value, and lpDefault
    ''' is copied when the key is missing; GetProfileString reads win.ini instead of the file named
    ''' in lpFileName.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Declare Function GetProfileString Lib "kernel32" Alias "GetProfileStringA" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer) As Integer

    Public Declare Function GetSubMenu Lib "user32" (ByVal hMenu As Integer, ByVal nPos As Integer) As Integer

    ''' <summary>
    ''' Declared as a Sub because the API has no return value; the results land in the ByRef
    ''' SYSTEM_INFO.
    ''' </summary>
    Public Declare Sub GetSystemInfo Lib "kernel32" (ByRef lpSystemInfo As SYSTEM_INFO)
    ''' <summary>
    ''' bRevert 0 returns the window-menu handle so it can be edited, for example with DeleteMenu; a
    ''' nonzero value resets the menu to the default.
    ''' </summary>
    Public Declare Function GetSystemMenu Lib "user32" (ByVal hWnd As Integer, ByVal bRevert As Integer) As Integer

    Public Declare Function GetSystemMetrics Lib "user32" (ByVal nIndex As Integer) As Integer

    ''' <summary>
    ''' With wUnique 0, Windows picks a unique name and creates the empty file; lpTempFileName must
    ''' be pre-sized to at least 260 characters.
    ''' </summary>
    Public Declare Function GetTempFileName Lib "kernel32" Alias "GetTempFileNameA" (ByVal lpszPath As String, ByVal lpPrefixString As String, ByVal wUnique As Integer, ByVal lpTempFileName As String) As Integer

    ''' <summary>
    ''' When the returned length exceeds nBufferLength, the path was not copied and the value is the
    ''' buffer size needed.
    ''' </summary>
    Public Declare Function GetTempPath Lib "kernel32" Alias "GetTempPathA" (ByVal nBufferLength As Integer, ByVal lpBuffer As String) As Integer

    ''' <summary>
    ''' Milliseconds since Windows started, as a signed 32-bit value: it turns negative after about
    ''' 24.9 days of uptime and wraps after about 49.7 days, so time differences taken across those
    ''' points need care.
    ''' </summary>
    Public Declare Function GetTickCount Lib "kernel32" () As Integer


    ''' <summary>
    ''' Uses the same in/out nSize convention as GetComputerName; NameFormat chooses the form of the
    ''' account name.
    ''' </summary>
    Public Declare Function GetUserNameEx Lib "secur32" Alias "GetUserNameExA" (ByVal NameFormat As Integer, ByVal lpNameBuffer As String, ByRef nSize As Integer) As Integer


    ''' <summary>
    ''' The structure's size field must be set before the call, or Windows rejects the request.
    ''' </summary>
    Public Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As OSVERSIONINFOEX) As Integer

    Public Declare Function GetWindow Lib "user32" (ByVal hWnd As Integer, ByVal wCmd As Integer) As Integer

    Public Declare Function GetWindowLong Lib "user32" Alias "GetWindowLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer) As Integer

    Public Declare Function GetWindowRect Lib "user32" (ByVal hWnd As Integer, ByRef lpRect As RECT) As Integer

    ''' <summary>
    ''' Pair this with GetWindowTextLength: cch counts the terminating null, so a 5-character title
    ''' needs a buffer and cch of 6; the return value is the number of characters copied.
    ''' </summary>
    Public Declare Function GetWindowText Lib "user32" Alias "GetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As String, ByVal cch As Integer) As Integer

    Public Declare Function GetWindowTextLength Lib "user32" Alias "GetWindowTextLengthA" (ByVal hWnd As Integer) As Integer

    ''' <summary>
    ''' Aliased to LoadIconA so the icon id is passed as an enumIconesPadrao value instead of a
    ''' string; system icons load with hInstance 0.
    ''' </summary>
    Public Declare Function LoadStandardIcon Lib "user32" Alias "LoadIconA" (ByVal hInstance As Integer, ByVal lpIconNum As enumIconesPadrao) As Integer


    Public Declare Sub mouse_event Lib "user32" (ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal cButtons As Integer, ByVal dwExtraInfo As Integer)

    ''' <summary>
    ''' A nonzero return means lpMsg was filled; with both filters set to 0 every message qualifies,
    ''' and with hWnd 0 messages for any window of the calling thread are included.
    ''' </summary>
    Public Declare Function PeekMessage Lib "user32" Alias "PeekMessageA" (ByRef lpMsg As MSG, ByVal hWnd As Integer, ByVal wMsgFilterMin As Integer, ByVal wMsgFilterMax As Integer, ByVal wRemoveMsg As Integer) As Integer

    Public Declare Function ReleaseCapture Lib "user32" () As Integer
    Public Declare Function ScreenToClient Lib "user32" (ByVal hWnd As Integer, ByRef lpPoint As POINTAPI) As Integer

    ''' <summary>
    ''' SendMessage and SendMessageStr call the same SendMessageA: this one passes lParam as a plain
    ''' number, and SendMessageStr passes it as an ANSI string pointer for messages that carry text.
    ''' </summary>
    Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Declare Function SendMessageStr Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As String) As Integer

    Public Declare Function SetCursorPos Lib "user32" (ByVal x As Integer, ByVal y As Integer) As Integer

    ''' <summary>
    ''' Returns the previous parent, or 0 on failure; hWndNewParent 0 makes the desktop the parent.
    ''' </summary>
    Public Declare Function SetParent Lib "user32" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer

    Public Declare Function SetWindowLong Lib "user32" Alias "SetWindowLongA" (ByVal hWnd As Integer, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer

    ''' <summary>
    ''' wFlags decides which of the position, size and hWndInsertAfter arguments take effect;
    ''' passing HWND_TOPMOST or HWND_NOTOPMOST changes the z-order.
    ''' </summary>
    Public Declare Function SetWindowPos Lib "user32" (ByVal hWnd As Integer, ByVal hWndInsertAfter As Integer, ByVal x As Integer, ByVal y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal wFlags As Integer) As Integer

    ''' <summary>
    ''' A return value above 32 means success, and 32 or less is an error code.
    ''' </summary>
    Public Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hWnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ''' <summary>
    ''' lpszPath must be pre-sized to at least 260 characters; fCreate True creates the folder when
    ''' it is missing, and the result is False on failure.
    ''' </summary>
    Public Declare Function SHGetSpecialFolderPath Lib "shell32" Alias "SHGetSpecialFolderPathA" (ByVal HwndOwner As Integer, ByVal lpszPath As String, ByVal csidl As Integer, ByVal fCreate As Boolean) As Boolean

    ''' <summary>
    ''' Windows keeps a display counter that each False call decrements and each True call
    ''' increments, and the cursor shows only while the counter is 0 or more, so hide and show calls
    ''' must be paired.
    ''' </summary>
    Public Declare Function ShowCursor Lib "user32" (ByVal bShow As Integer) As Integer

    ''' <summary>
    ''' dwRop chooses how source and destination pixels combine while the source rectangle is scaled
    ''' into the destination one.
    ''' </summary>
    Public Declare Function StretchBlt Lib "gdi32" (ByVal hDC As Integer, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As Integer, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer

    ''' <summary>
    ''' dwMilliseconds -1 (INFINITE) waits without a limit; any other value returns WAIT_TIMEOUT
    ''' when the time runs out.
    ''' </summary>
    Public Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As Integer, ByVal dwMilliseconds As Integer) As Integer

    ''' <summary>
    ''' lpKeyName Nothing deletes the whole section, lpString Nothing deletes only the key, and the
    ''' file is created when it is missing.
    ''' </summary>
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

End Module

#Region " GESTÂO DE ESPAÇOS FÍSICOS"
<VB6ObjectAttribute("dorsaBex.tyfImpressaoFrenteVerso")> _
Public Structure tyfImpressaoFrenteVerso
    ''' <summary>
    ''' VariantBool marshals the field as a two-byte VARIANT_BOOL (-1 True, 0 False); without the
    ''' attribute a structure Boolean marshals as a four-byte BOOL, so removing it changes the
    ''' layout seen outside .NET.
    ''' </summary>
    <MarshalAs(UnmanagedType.VariantBool)> Dim Habilitada As Boolean
    Dim MacroFrente As String
    Dim MacroVerso As String
    <MarshalAs(UnmanagedType.VariantBool)> Dim VersoFixo As Boolean
End Structure
''' <summary>
''' On a New instance every String field is Nothing and every number is 0. Note that VB's = operator
''' treats Nothing as equal to "", but calling a string method on a Nothing field throws.
''' </summary>
<VB6ObjectAttribute("dorsaBex.typParametrosRelatorio")> _
Public Structure typParametrosRelatorio
    Dim cdRelatorio As Short
    Dim nmRelatorio As String
    Dim nrTamanhoLinha As Short
    Dim nrLinasPorPagina As Short
    Dim nrColunasLinha As Short
    Dim inGrade As String
    Dim inTrueGrid As String
    Dim dsTitulo As String
    Dim dsFonteDoTitulo As String
    Dim nrTamanhoFonteTitulo As Single
    Dim inAlinhaTitulo As Short
    Dim nrLinhaAposTitulo As Short
    Dim dsCabecalhoLinha1 As String
    Dim dsFonteCabecalhoLinha1 As String
    Dim nrTamanhoFonteCabecalhoLinha1 As Single
    Dim inAlinhaCabecalhoLinha1 As Short
    Dim nrLinhasAposCabecalhoLinha1 As Short
    Dim dsCabecalhoLinha2 As String
    Dim dsFonteCabecalhoLinha2 As String
    Dim nrTamanhoFonteCabecalhoLinha2 As Single
    Dim inAlinhaCabecalhoLinha2 As Short
    Dim nrLinhasAposCabecalhoLinha2 As Short
    Dim dsFonteDados As String
    Dim nrTamanhoFonteDados As Single
    Dim inSaidaRelatorio As Short
    Dim dsNomeArquivo As String
    Dim inSaidaCriptografada As Short
    Dim inImprimeRodape As Short
    Dim dsTextoFinal As String
    Dim dsCaminhoFigura As String
    ''' <summary>
    ''' Figure position and size are Decimal, unlike the Short margins below, so fractional values
    ''' are kept exactly.
    ''' </summary>
    Dim vlCoordenadaXFigura As Decimal
    Dim vlCoordenadaYFigura As Decimal
    Dim vlComprimentoFigura As Decimal
    Dim vlAlturaFigura As Decimal
    Dim nrCopias As Short
    Dim inImprimePanoFundo As Short
    Dim vlMargemEsquerda As Short
    Dim vlMargemSuperior As Short
    Dim inImprimeAcentuacao As Short
    Dim inOrientacao As Short
    Dim inUtilizaAssinatura As Short
End Structure
<VB6ObjectAttribute("dorsaBex.typImpressoras")> _
Public Structure typImpressoras
    Dim inImpressoraPadrao As Short
    Dim nmImpressora As String
    Dim nmDriver As String
    Dim nmPortaImpressao As String
End Structure
''' <summary>
''' Numbering starts at 1, so an unassigned suPlataforma holds 0, which matches none of these
''' members.
''' </summary>
<VB6ObjectAttribute("dorsaBex.suPlataforma")> _
Public Enum suPlataforma
    suPLATAFORMAACCESS = 1
    suPLATAFORMASQLSERVER = 2
    suPLATAFORMAORACLE = 3
    suPLATAFORMAMSDE = 4
End Enum
<VB6ObjectAttribute("dorsaBex.typFormataDocumento")> _
Public Structure typFormataDocumento
    Dim cdTipoDocumento As Short
    Dim nrDocumento As Short
    Dim nrSequencia As Short
    Dim dsDocumento As String
    Dim nmSubDiretorio As String
    Dim nmArquivoFisico As String
    ''' <summary>
    ''' These version fields are Strings, unlike the Integer nrVersaoDocumento, so they compare as
    ''' text: "10" sorts before "9".
    ''' </summary>
    Dim nrVersaoModeloPadrao As String
    Dim dtAtualizacaoModeloPadrao As String
    Dim nrVersaoDocumento As Integer
    Dim inTipoFormatacao As Short
    Dim nrVersaoFormatador As String
    Dim dsQuerysUtilizadas As String
    Dim nmModelo As String
    Dim inSaida As Short
    Dim nmArquivoSaida As String
    Dim nrTotalCampos As Short
    Dim nrCopiasImprimir As Short
    Dim inFormatoTexto As Short
    Dim nrRepeticoes As Integer
End Structure
''' <summary>
''' Has the same three Object fields as typOpenOffice but is a distinct type, so a value of one
''' cannot be assigned to the other without copying field by field; copying either structure copies
''' the references, so both copies point to the same objects.
''' </summary>
<VB6ObjectAttribute("dorsaBex.tyfOpenOffice")> _
Public Structure tyfOpenOffice
    Dim Desktop As Object
    Dim CoreReflection As Object
    Dim ServiceManager As Object
End Structure

<VB6ObjectAttribute("dorsaBex.typCelulaRelatorio")> _
Public Structure typCelulaRelatorio
    Dim tpCampo As String
    Dim nrQuery As Short
    Dim vlTamanho As Short
    Dim tpOrientacao As String
    Dim vlMascara As String
    Dim dsDefinicao As String
    Dim dsTexto As String
End Structure
#End Region

#Region " AGRUPAMENTO "
<VB6ObjectAttribute("dorsaBex.suAgrupamento")> _
Public Enum suAgrupamento
    ''' <summary>
    ''' Being 0, the default of any enum field, suNenhum is what an unassigned grouping holds.
    ''' </summary>
    suNenhum = 0
    suE = 1
    suOu = 2
End Enum
#End Region

#Region " CONDICAO "
<VB6ObjectAttribute("dorsaBex.suCondicao")> _
Public Enum suCondicao
    ''' <summary>
    ''' Starts at 1, so the 0 held by an unset field is not a valid condition.
    ''' </summary>
    suIgual = 1
    suDiferente = 2
    suMenor = 3
    suMaior = 4
    suMenorIgual = 5
    suMaiorIgual = 6
    suComoAntes = 7
    suComoDepois = 8
    suComoAntesDepois = 9
End Enum
#End Region
#Region " SUACCESSDBO - Access with JET Engine"

<VB6ObjectAttribute("dorsaBex.typDatabaseTransacao")> _
Public Structure typDatabaseTransacao
    Dim DSN As String
    Dim ServerName As String
    Dim Database As DAODatabase
End Structure
#End Region
#Region " AMBIENTE DE DOCUMENTAÇÃO"
<VB6ObjectAttribute("dorsaBex.typMenu")> _
Public Structure typMenu
    Dim nrNivel As Short
    Dim nmMenu As String
    Dim idMenu As String
    <MarshalAs(UnmanagedType.VariantBool)> Dim inMenu As Boolean
    Dim dsAcesso As String
End Structure
#End Region


''' <summary>
''' Members are declared with Public rather than Dim, which inside a Structure gives the same public
''' access.
''' </summary>
<VB6ObjectAttribute("dorsaBex.typCampoInformativo")> _
Public Structure typCampoInformativo
    Public nmCampoWord As String
    Public dsPergunta As String
    Public dsResposta As String
End Structure

<VB6ObjectAttribute("dorsaBex.typOpenOffice")> _
Public Structure typOpenOffice
    Dim Desktop As Object
    Dim CoreReflection As Object
    Dim ServiceManager As Object
End Structure
<VB6ObjectAttribute("dorsaBex.typDEVMODE")> _
Public Structure typDEVMODE
    Dim nrOrientacao As Short
    Dim nrTipoPapel As Short
    Dim nrAlturaPapel As Short
    Dim nrComprimentoPapel As Short
    Dim nrCopias As Short
    Dim nrOrigemPapel As Short
    Dim nrCores As Short
End Structure
''' <summary>
''' Repeats typDEVMODE's seven fields typed as Object, so an unset field is Nothing rather than 0;
''' copying into typDEVMODE needs a conversion such as CShort, which turns Nothing into 0.
''' </summary>
<VB6ObjectAttribute("dorsaBex.typDEVMODEVariant")> _
Public Structure typDEVMODEVariant
    Dim nrOrientacao As Object
    Dim nrTipoPapel As Object
    Dim nrAlturaPapel As Object
    Dim nrComprimentoPapel As Object
    Dim nrCopias As Object
    Dim nrOrigemPapel As Object
    Dim nrCores As Object
End Structure

<VB6ObjectAttribute("dorsaBex.suDigitoModulo11")> _
Public Enum suDigitoModulo11
    ''' <summary>
    ''' Being 0, this member is the value of any unset suDigitoModulo11.
    ''' </summary>
    suCalculaDigitoModulo11 = 0
    suTestaDigitoModulo11 = 1
End Enum

<VB6ObjectAttribute("dorsaBex.suParametrosExecucao")> _
Public Enum suParametrosExecucao
    ''' <summary>
    ''' Each nonzero member is a single bit, so members combine with Or and are tested with And:
    ''' suExecucaoSemMensagemErro Or suExecucaoSemConversaoSQL is 640, and 640 And
    ''' suExecucaoSemSQLPassthrough is 0.
    ''' </summary>
    suExecucaoDefault = 0
    suExecucaoSemMensagemErro = 128
    suExecucaoSemSQLPassthrough = 256
    suExecucaoSemConversaoSQL = 512
    suExecucaoComConversaoAccess = 1024
End Enum

<VB6ObjectAttribute("dorsaBex.suParametrosProcuraArquivo")> _
Public Enum suParametrosProcuraArquivo
    suNenhumParametro = 0
    suSemMensagemErro = 1
End Enum


#Region " AMBIENTE DE CUSTOS "
<VB6ObjectAttribute("dorsaBex.suTipoColunaConsulta")> Public Enum suTipoColunaConsulta
    ''' <summary>
    ''' Values run from 0 to 12 without gaps, so a range check of 0 to 12 validates a value;
    ''' suDefault is what an unset field holds.
    ''' </summary>
    suDefault = 0
    suBoolean = 1
    suByte = 2
    suInteger = 3
    suLong = 4
    suCurrency = 5
    suSingle = 6
    suDouble = 7
    suDate = 8
    suText = 9
    suLongBinary = 10
    suMemo = 11
    suGUID = 12
End Enum
#End Region

#Region " AMBIENTE DE SEGURANCA"
''' <summary>
''' Saving and deletion start at 1; 0 is the access to the option itself (suPermissaoUsuario). suPermissaoOpcao is the
''' tpPermissao of the PermissaoNegada/PermissaoGravacaoExclusao rows of an option (always 1).
''' </summary>
<VB6ObjectAttribute("dorsaBex.suTipoPermissao")> Public Enum suTipoPermissao
    suPermissaoUsuario = 0
    suPermissaoGravacao = 1
    suPermissaoExclusao = 2
    ''' <summary>
    ''' Because this shares value 1 with suPermissaoGravacao, the two compare equal, a Select Case
    ''' matches whichever of them is listed first, and converting 1 back to a name cannot tell them
    ''' apart.
    ''' </summary>
    suPermissaoOpcao = 1
End Enum
#End Region

<VB6ObjectAttribute("dorsaBex.suTipoRecordset")> Public Enum suTipoRecordset
    ''' <summary>
    ''' Starts at 1, so the 0 held by an unset field is not a member.
    ''' </summary>
    suRecordsetDynaSet = 1
    suRecordsetSnapShot = 2
    suRecordsetTable = 3
    suRecordsetExecute = 4
    suRecordsetExecuteSQL = 5
End Enum

''' <summary>
''' Unlike the other types here, this structure carries no VB6ObjectAttribute; inSeparadorApos is
''' marshaled as VARIANT_BOOL, like the other flagged Booleans.
''' </summary>
Public Structure typBotaoPadrao
    Dim dsAccessKey As String
    Dim dsTag As String
    <MarshalAs(UnmanagedType.VariantBool)> Dim inSeparadorApos As Boolean
    Dim nmBotao As String
    Dim nrPicture As Short
End Structure
