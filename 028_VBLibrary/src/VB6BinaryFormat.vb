''' <summary>
''' Format tags with fixed values; ByteArray3 is 11, placed after RequiresDump.
''' </summary>
Public Enum VB6BinaryFormat
    None = 0
    ShortString = 1
    LongString = 2
    StringArray = 3
    StringArray2 = 4
    Bindings = 5
    ByteArray0 = 6
    ByteArray1 = 7
    ByteArray2 = 8
    Custom = 9
    RequiresDump = 10
    ByteArray3 = 11
End Enum

''' <summary>
''' Bit flags combined with Or, so IndentTrace Or ShowTime gives 3.
''' </summary>
<VB6Object("VB6TraceLib.AppTraceOptions")>
Public Enum AppTraceOptions
    None = 0
    IndentTrace = 1
    ShowTime = 2
    IncludeTerminate = 4
    IncludeImplicit = 8
    OmitFile = 16
    AutoGC = 256
    FastWrite = 512
End Enum
