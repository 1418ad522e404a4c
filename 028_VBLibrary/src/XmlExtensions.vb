' Adds XmlDocument extensions that load from a file or a string and return False instead of
' throwing when loading fails.
Imports System.Xml

Public Module XmlExtensions

    <System.Runtime.CompilerServices.Extension>
    Public Function TryLoad(doc As XmlDocument, filename As String) As Boolean
        Try
            doc.Load(filename)
            Return True
        Catch
            Return False
        End Try
    End Function

    <System.Runtime.CompilerServices.Extension>
    Public Function TryLoadXml(doc As XmlDocument, xml As String) As Boolean
        Try
            doc.LoadXml(xml)
            Return True
        Catch
            Return False
        End Try
    End Function

End Module
