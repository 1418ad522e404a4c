Imports System.Windows.Forms

Public Class FileHelper

#Region " Public Methods "

    Public Shared Sub Show(ByVal fileName As String)

        ' A missing file is ignored silently; an existing one opens in its associated program.
        If IO.File.Exists(fileName) Then
            ' Mono 6.8 fails Process.Start of a document with "Access denied" before it tries xdg-open:
            ' there the file is handed to xdg-open itself, with the path's backslashes
            ' as MONO_IOMAP reads them.
            If Environment.OSVersion.Platform = PlatformID.Unix Then
                Process.Start("xdg-open", """" & fileName.Replace("\", "/") & """")
            Else
                Process.Start(fileName)
            End If
        End If
    End Sub

    Public Shared Function SaveTextOnFile(ByVal text As String) As String

        Return SaveTextOnFile(text, String.Empty, String.Empty, String.Empty)
    End Function

    Public Shared Function SaveTextOnFile(ByVal text As String, ByVal extension As String) As String

        Return SaveTextOnFile(text, extension, String.Empty, String.Empty)
    End Function

    Public Shared Function SaveTextOnFile(ByVal text As String, ByVal extension As String,
                                          ByVal fileName As String) As String

        Return SaveTextOnFile(text, extension, fileName, String.Empty)
    End Function

    ''' <summary>
    ''' Returns the chosen path, or String.Empty when the dialog is cancelled. It must run on an STA
    ''' thread, as SaveFileDialog requires.
    ''' </summary>
    Public Shared Function SaveTextOnFile(ByVal text As String, ByVal extension As String, ByVal fileName As String,
                                          ByVal initialDirectory As String) As String

        ''Define a dialog box.
        Dim sfd As New SaveFileDialog
        sfd.Title = "Salvar"
        ' The extension defaults to "txt". The filter shows it in upper case, for example
        ' "TXT|*.txt".
        sfd.DefaultExt = If(String.IsNullOrEmpty(extension), "txt", extension.ToLower)
        sfd.Filter = String.Format("{0}|*.{1}", sfd.DefaultExt.ToUpper, sfd.DefaultExt.ToLower)

        ''Seta o nome do arquivo, caso seja informado.
        If Not String.IsNullOrEmpty(fileName) Then sfd.FileName = fileName

        ''Seta o diretório padrão para salvar o arquivo.
        If Not String.IsNullOrEmpty(initialDirectory) Then sfd.InitialDirectory = initialDirectory

        ''Has the user selected a file to save
        If sfd.ShowDialog <> DialogResult.OK Then Return String.Empty

        ''Write text from log to the file
        IO.File.WriteAllText(sfd.FileName, text)
        ' WriteAllText overwrites the chosen file, and the text is written as UTF-8.
        Return sfd.FileName
    End Function

#End Region

End Class
