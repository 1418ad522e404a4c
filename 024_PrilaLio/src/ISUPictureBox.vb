Public Interface ISUPictureBox
    Inherits ISUControl

    ''' <summary>
    ''' Holds both an image name and an Image, and nothing here ties the two together.
    ''' </summary>
    Property ImageName As String
    Property Picture As System.Drawing.Image

End Interface
