' Stand-in for Microsoft Word's automation objects (Word.Application, COM; not to be had): the members that 026's
' document formatting (modSUFDLIB.supCarregaWord/supAbreDocumentoWord, clrFormatacaoDocumento) calls. A document is
' its file, where the user's editing lands: Open takes an existing file, Add a new empty document, SaveAs writes it
' under the name given (in place without one), and Saved tells whether the file is as it was opened or last saved.
Imports System.IO

Namespace Word

    <Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Public ReadOnly Property Version As String = "16.0"
        Public Property Visible As Boolean
        Public Property DefaultSaveFormat As String = ""
        Public ReadOnly Property Documents As New Documents(Me)
        Public Property ActiveDocument As Document

        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            Documents.Lista.ToList().ForEach(Sub(d) d.Close())
            Visible = False
        End Sub
    End Class

    Public Class Documents
        Private ReadOnly _word As Application
        Friend ReadOnly Lista As New List(Of Document)

        Friend Sub New(word As Application)
            _word = word
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property

        Public Function Add(Optional Template As Object = Nothing) As Document
            Return Abre(New Document(_word, "Documento" & (Lista.Count + 1)))
        End Function

        Public Function Open(FileName As String, Optional ConfirmConversions As Object = Nothing, Optional [ReadOnly] As Object = Nothing,
                             Optional AddToRecentFiles As Object = Nothing, Optional PasswordDocument As Object = Nothing) As Document
            If Not File.Exists(FileName) Then Throw New FileNotFoundException("Word não encontrou o arquivo.", FileName)
            Return Abre(New Document(_word, Path.GetFullPath(FileName)))
        End Function

        Private Function Abre(documento As Document) As Document
            Lista.Add(documento)
            _word.ActiveDocument = documento
            Return documento
        End Function
    End Class

    Public Class Document
        Private ReadOnly _word As Application
        Private _gravado As Byte() = {}

        Friend Sub New(word As Application, nome As String)
            _word = word
            FullName = nome
            If File.Exists(nome) Then _gravado = File.ReadAllBytes(nome)
        End Sub

        Public Property FullName As String
        Public Property Password As String = ""
        Public Property WritePassword As String = ""
        ''' <summary>Bookmarks and form fields are kept in Word's format, which a plain file does not hold: there are none.</summary>
        Public ReadOnly Property Bookmarks As IEnumerable = New Object() {}
        Public ReadOnly Property FormFields As IEnumerable = New Object() {}

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(FullName)
            End Get
        End Property

        Public ReadOnly Property [ReadOnly] As Boolean
            Get
                Return File.Exists(FullName) AndAlso New FileInfo(FullName).IsReadOnly
            End Get
        End Property

        Public Property Saved As Boolean
            Get
                Return _gravado.SequenceEqual(If(File.Exists(FullName), File.ReadAllBytes(FullName), {}))
            End Get
            Set(value As Boolean)
                If value AndAlso File.Exists(FullName) Then _gravado = File.ReadAllBytes(FullName)
            End Set
        End Property

        Public Sub SaveAs(Optional FileName As Object = Nothing, Optional FileFormat As Object = Nothing, Optional LockComments As Object = Nothing,
                          Optional Password As Object = Nothing, Optional AddToRecentFiles As Object = Nothing)
            Dim conteudo As Byte() = If(File.Exists(FullName), File.ReadAllBytes(FullName), _gravado)
            If FileName IsNot Nothing Then FullName = Path.GetFullPath(CStr(FileName))
            If Password IsNot Nothing Then Me.Password = CStr(Password)
            File.WriteAllBytes(FullName, conteudo)
            _gravado = conteudo
        End Sub

        Public Sub Activate()
            _word.ActiveDocument = Me
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            _word.Documents.Lista.Remove(Me)
            If _word.ActiveDocument Is Me Then _word.ActiveDocument = _word.Documents.Lista.LastOrDefault()
        End Sub
    End Class

End Namespace
