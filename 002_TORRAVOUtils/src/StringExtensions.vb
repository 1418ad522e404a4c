Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Text
Imports System.Xml
Imports System.Xml.Serialization

Public Module StringExtensions

    ''' <summary>
    ''' The text as ISO-8859-1 bytes, the encoding in which the XML messages are written and signed.
    ''' </summary>
    <Extension()>
    Public Function GetStream(text As String) As Stream
        Return New MemoryStream(Encoding.GetEncoding("ISO-8859-1").GetBytes(text))
    End Function

    ''' <summary>
    ''' Takes a start and an end index rather than a length: Substring(s, 8, 19) gives 11
    ''' characters.
    ''' </summary>
    Public Function Substring(text As String, startIndex As Integer, endIndex As Integer) As String
        Return text.Substring(startIndex, endIndex - startIndex)
    End Function

    ''' <summary>
    ''' At most the first length characters; a shorter text is returned whole.
    ''' </summary>
    <Extension()>
    Public Function FirstCharacters(text As String, length As Integer) As String
        If text Is Nothing OrElse text.Length <= length Then Return text
        Return text.Substring(0, length)
    End Function

    ''' <summary>
    ''' The number in the text, or 0 when the text holds none (empty, Nothing or not a number).
    ''' </summary>
    <Extension()>
    Public Function ToLong(text As String) As Long
        Dim numero As Long
        Long.TryParse(text, numero)
        Return numero
    End Function

    ''' <summary>
    ''' Serialises with XmlSerializer as type T, unindented, declared and written as ISO-8859-1
    ''' (so that GetStream gives the bytes that a signature covers).
    ''' </summary>
    <Extension()>
    Public Function SerializeToXML(Of T)(value As T) As String
        Dim serializador As New XmlSerializer(GetType(T))
        Dim escritor As New StringWriterWithEncoding(Encoding.GetEncoding("ISO-8859-1"))
        Using xmlWriter = System.Xml.XmlWriter.Create(escritor, New XmlWriterSettings() With {.NewLineHandling = NewLineHandling.None})
            serializador.Serialize(xmlWriter, value)
        End Using
        Return escritor.ToString()
    End Function

    <Extension()>
    Public Function DeserializeXml(Of T)(xml As String) As T
        Using leitor As New StringReader(xml)
            Return CType(New XmlSerializer(GetType(T)).Deserialize(leitor), T)
        End Using
    End Function

End Module
