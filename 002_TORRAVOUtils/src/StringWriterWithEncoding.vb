' A StringWriter whose Encoding reports the one passed in, so an XmlWriter over it declares that
' encoding rather than UTF-16.
Imports System.Text
Imports System.IO

Public Class StringWriterWithEncoding : Inherits StringWriter

#Region "Purpose"

    Private _encoding As Encoding

    Public Sub New(ByVal encoding As Encoding)
        _encoding = encoding
    End Sub

    Public Overrides ReadOnly Property Encoding() As System.Text.Encoding
        Get
            Return _encoding
        End Get
    End Property

#End Region

End Class
