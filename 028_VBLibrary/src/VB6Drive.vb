' Wraps a .NET DriveInfo so that it behaves like a scripting Drive object. Most properties read
' the wrapped drive each time they are accessed; the root folder is the exception, since it is
' built once and then reused. The two conversion operators let instances pass through
' VB6Variant-typed code. ToString returns Path, the member the attribute also names as the
' default. Path and DriveLetter are both cut from the drive's root name, and SerialNumber looks
' the drive up by Path.
Option Explicit On

<VB6Object("Scripting.Drive", DefaultMember:="Path")>
Public Class VB6Drive

    Private _driveInfo As IO.DriveInfo
    Private _rootFolder As VB6Folder

    Friend Sub New(ByVal driveLetter As String)
        _driveInfo = New IO.DriveInfo(driveLetter)
    End Sub

    Public Shared Widening Operator CType(ByVal obj As VB6Drive) As VB6Variant
        Return VB6Variant.ConvertFromType(Of VB6Drive)(obj)
    End Operator

    Public Shared Widening Operator CType(ByVal var As VB6Variant) As VB6Drive
        Return VB6Variant.ConvertToType(Of VB6Drive)(var)
    End Operator

    ''' <summary>
    ''' Returns the same value as Path, so the string form matches the declared default member.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Path
    End Function

    '''<member>Scripting.Drive.AvailableSpace</member>
    Public ReadOnly Property AvailableSpace As Long
        Get
            ' AvailableFreeSpace can be smaller than TotalFreeSpace (used by FreeSpace) when
            ' per-user disk quotas apply.
            Return _driveInfo.AvailableFreeSpace
        End Get
    End Property

    '''<member>Scripting.Drive.DriveLetter</member>
    Public ReadOnly Property DriveLetter As String
        Get
            ' Takes the first character of the root name and upper-cases it, so a root of "c:\"
            ' gives "C".
            Return _driveInfo.Name.Substring(0, 1).ToUpper
        End Get
    End Property

    '''<member>Scripting.Drive.DriveType</member>
    Public ReadOnly Property DriveType As Scripting.DriveTypeConst
        Get
            ' NoRootDirectory, Unknown and any unmatched value all map to UnknownType, so callers
            ' see a single code for every drive kind without a direct equivalent.
            Select Case _driveInfo.DriveType
                Case IO.DriveType.Unknown, IO.DriveType.NoRootDirectory
                    Return Scripting.DriveTypeConst.UnknownType
                Case IO.DriveType.Removable
                    Return Scripting.DriveTypeConst.Removable
                Case IO.DriveType.Fixed
                    Return Scripting.DriveTypeConst.Fixed
                Case IO.DriveType.Network
                    Return Scripting.DriveTypeConst.Remote
                Case IO.DriveType.CDRom
                    Return Scripting.DriveTypeConst.CDRom
                Case IO.DriveType.Ram
                    Return Scripting.DriveTypeConst.RamDisk
                Case Else
                    Return Scripting.DriveTypeConst.UnknownType
            End Select
        End Get
    End Property

    '''<member>Scripting.Drive.FileSystem</member>
    Public ReadOnly Property FileSystem As String
        Get
            Return _driveInfo.DriveFormat
        End Get
    End Property

    '''<member>Scripting.Drive.FreeSpace</member>
    Public ReadOnly Property FreeSpace As Long
        Get
            Return _driveInfo.TotalFreeSpace
        End Get
    End Property

    '''<member>Scripting.Drive.IsReady</member>
    Public ReadOnly Property IsReady As Boolean
        Get
            Return _driveInfo.IsReady
        End Get
    End Property

    '''<member>Scripting.Drive.Path</member>
    Public ReadOnly Property Path As String
        Get
            ' Keeps only the first two characters, so a root of "c:\" becomes "C:" with no
            ' trailing separator.
            Return _driveInfo.Name.Substring(0, 2).ToUpper
        End Get
    End Property

    '''<member>Scripting.Drive.RootFolder</member>
    Public ReadOnly Property RootFolder As VB6Folder
        Get
            ' Built on first access and kept afterwards, so repeated reads return the same
            ' VB6Folder; it receives the full root name, separator included.
            If _rootFolder Is Nothing Then
                _rootFolder = New VB6Folder(_driveInfo.Name)
            End If
            Return _rootFolder
        End Get
    End Property

    '''<member>Scripting.Drive.SerialNumber</member>
    Public ReadOnly Property SerialNumber As Integer
        Get
            ' Passes the two-character Path, e.g. "C:", rather than the root name.
            Return APIWrappers.GetSerialNumber(Me.Path)
        End Get
    End Property

    '''<member>Scripting.Drive.ShareName</member>
    <Obsolete()>
    Public ReadOnly Property ShareName As String
        Get
            Return ""
        End Get
    End Property

    '''<member>Scripting.Drive.TotalSize</member>
    Public ReadOnly Property TotalSize As Long
        Get
            Return _driveInfo.TotalSize
        End Get
    End Property

    Public ReadOnly Property VolumeName As String
        Get
            Return _driveInfo.VolumeLabel
        End Get
    End Property

End Class
