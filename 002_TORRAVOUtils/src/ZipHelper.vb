' Wraps Ionic.Zip to zip a directory into an archive and to extract one into a target directory.
' Extraction checks each entry's resolved path and throws on the first entry that would land
' outside the target.
Imports System.IO

Public Class ZipHelper

    Public Shared Sub CreateFromDirectory(directoryToZip As String, zipFileName As String)
        Using zipArchive As New Ionic.Zip.ZipFile(zipFileName)
            zipArchive.AddDirectory(directoryToZip)
            zipArchive.Save()
        End Using
    End Sub

    Public Shared Sub ExtractZip(zipToUnpack As String, targetDir As String)
        Using zipArchive = Ionic.Zip.ZipFile.Read(zipToUnpack)
            Dim e As Ionic.Zip.ZipEntry
            For Each e In zipArchive
                ' Entries are checked one by one, so entries before an offending one have already
                ' been written when the exception is thrown.
                If Not IsInsideDirectory(targetDir, e.FileName) Then
                    Throw New IOException(String.Format("Zip entry '{0}' is outside the target directory.", e.FileName))
                End If
                e.Extract(targetDir, Ionic.Zip.ExtractExistingFileAction.OverwriteSilently)
            Next
        End Using
    End Sub

    Private Shared Function IsInsideDirectory(baseDir As String, entryName As String) As Boolean
        ' A null or empty target resolves against the current directory.
        Dim basePath As String = Path.GetFullPath(If(String.IsNullOrEmpty(baseDir), ".", baseDir))
        ' The trailing separator keeps "C:\out" from matching "C:\output\x".
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            basePath &= Path.DirectorySeparatorChar
        End If
        Dim fullPath As String = Path.GetFullPath(Path.Combine(basePath, entryName))
        Return fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function
End Class
