''' <summary>
''' Picture box with an image, its name, position and width. Move takes Left and, as optional
''' Objects, Top, Width and Height.
''' </summary>
Public Interface ISUPictureBox
    Inherits ISUControl

    Property ImageName As String
    Property Left As Single
    Property Picture As System.Drawing.Image
    Property Top As Single
    Property Width As Single

    Sub Move(ByVal Left As Single, Optional ByVal Top As Object = Nothing, Optional ByVal Width As Object = Nothing, Optional ByVal Height As Object = Nothing)

End Interface
