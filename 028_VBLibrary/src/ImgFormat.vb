''' <summary>
''' Image kinds with fixed Integer values; Unknown is 0, the default of an unset field.
''' </summary>
Public Enum ImgFormat As Integer
    Unknown = 0
    Bitmap = 1
    Icon = 2
    Cursor = 3
End Enum
