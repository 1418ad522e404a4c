' Stand-in for Microsoft Word's automation objects (Word.Application, COM; not to be had): the members that 026's
' document formatting calls: the formatting session (modSUFDLIB.supCarregaWord/supAbreDocumentoWord/supInsereCampoWord,
' clrFormatacaoDocumento) and the merge of a model (clsFormatadorWord). A document is its file, where the editing lands:
' Open takes an existing file, Add a new empty document, SaveAs writes it under the name given (in place without one),
' and Saved tells whether the file is as it was opened or last saved. The file is read as Rich Text Format when it is
' one, else as plain text; what the program changes in it (a text form field added where the selection is, a form
' field's properties, its deletion, a range's text) is written back to the file at once, as RTF: the text with its
' paragraphs and its text form fields (FORMTEXT fields with their name, default text, format and status text, each
' under the bookmark of its name; a page break as \page); other formatting of the file is not kept. The document holds
' no tables. Its pages are its text in Times New Roman 12 on A4, wrapped within margins of 2.5 cm; PrintOut prints them
' on 028's VB6 printer that ActivePrinter names (the program's current printer until the program names another), and
' SaveAs in format 17 (wdFormatPDF) writes them as a PDF file, through the Excel stand-in's writer. Word's editing
' window is not there: a document that the program opened and saved under another name (a merged one) is
' shown, once Word is visible and the document activated, as its pages in the Excel stand-in's preview window; the
' model that a formatting session edits in place is not shown.
Imports System.Drawing
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports VBLibrary

Namespace Word

    <Runtime.InteropServices.ProgId("Word.Application")>
    Public Class Application
        Public ReadOnly Property Version As String = "16.0"
        Public Property Visible As Boolean
        Public Property DefaultSaveFormat As String = ""
        Public ReadOnly Property Documents As New Documents(Me)
        Public Property ActiveDocument As Document
        Public ReadOnly Property Dialogs As New Dialogs(Me)
        ''' <summary>"device em port": the program's current printer until the program names another.</summary>
        Public Property ActivePrinter As String = VisualBasic6_Support.Printer6.DeviceName & " em " & VisualBasic6_Support.Printer6.Port

        ''' <summary>The insertion point (or the selected text) of the active document.</summary>
        Public ReadOnly Property Selection As Selection
            Get
                Return ActiveDocument.Selecao
            End Get
        End Property

        ''' <summary>Brings Word's window to the front: there is none.</summary>
        Public Sub Activate()
        End Sub

        Public Sub Quit(Optional SaveChanges As Object = Nothing)
            Documents.Lista.ToList().ForEach(Sub(d) d.Close())
            Visible = False
        End Sub

        ''' <summary>The printer that ActivePrinter names (its name, or "device em port"), else the system's default.</summary>
        Friend Function Impressora() As VB6Printer
            Return If(VisualBasic6_Support.Printers6.FirstOrDefault(Function(p) ActivePrinter = p.DeviceName OrElse ActivePrinter.StartsWith(p.DeviceName & " ")), New VB6Printer())
        End Function

        ''' <summary>A file as Word reads it: an open document's file as last saved (the document's changes are not saved yet).</summary>
        Friend Function Arquivo(parNome As String) As Byte()
            Dim locAberto As Document = Documents.Lista.FirstOrDefault(Function(d) String.Equals(d.FullName, Path.GetFullPath(parNome), StringComparison.OrdinalIgnoreCase))
            Return If(locAberto Is Nothing, File.ReadAllBytes(parNome), locAberto.Gravado)
        End Function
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
        ''' <summary>What a text form field shows before it has a default text (five en spaces).</summary>
        Friend Shared ReadOnly CAMPO_VAZIO As New String(ChrW(8194), 5)

        Private ReadOnly _word As Application
        Private _gravado As Byte() = {}
        ''' <summary>The ranges handed out, the selection among them, which follow the edits of the text.</summary>
        Private ReadOnly _faixas As New List(Of Range)
        Friend ReadOnly Selecao As Selection
        ''' <summary>The file the document was opened from (Nothing for a new one), and its window once shown.</summary>
        Private ReadOnly _aberto As String
        Private _janela As Form

        Friend Sub New(word As Application, nome As String)
            _word = word
            FullName = nome
            If File.Exists(nome) Then _gravado = File.ReadAllBytes(nome)
            If File.Exists(nome) Then _aberto = nome
            ' Word opens a document with the insertion point at its start.
            Selecao = New Selection(Me)
        End Sub

        Public Property FullName As String
        Public Property Password As String = ""
        Public Property WritePassword As String = ""
        Public ReadOnly Property FormFields As New FormFields(Me)
        Public ReadOnly Property Bookmarks As New Bookmarks(Me)

        ''' <summary>The document's text, from its start to its end.</summary>
        Public ReadOnly Property Content As Range
            Get
                Return New Range(Me, 0, Le().Texto.Length)
            End Get
        End Property

        Friend ReadOnly Property Gravado As Byte()
            Get
                Return _gravado
            End Get
        End Property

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
            ' Format 17 (wdFormatPDF): the pages, as PrintOut draws them, in a PDF file; the document stays what it is.
            If FileFormat IsNot Nothing AndAlso CInt(FileFormat) = 17 Then
                Microsoft.Office.Interop.Excel.Paginas.EscrevePdf(Paginas(), Path.GetFullPath(CStr(FileName)))
                Return
            End If
            Dim conteudo As Byte() = If(File.Exists(FullName), File.ReadAllBytes(FullName), _gravado)
            If FileName IsNot Nothing Then FullName = Path.GetFullPath(CStr(FileName))
            If Password IsNot Nothing Then Me.Password = CStr(Password)
            File.WriteAllBytes(FullName, conteudo)
            _gravado = conteudo
        End Sub

        ''' <summary>Word's window, once Word is visible, for a document saved under another name than the file it was opened from.</summary>
        Public Sub Activate()
            _word.ActiveDocument = Me
            If Not _word.Visible OrElse _aberto Is Nothing OrElse FullName = _aberto Then Return
            If _janela Is Nothing OrElse _janela.IsDisposed Then _janela = New Microsoft.Office.Interop.Excel.Visualizacao(Paginas(), Name, Sub() PrintOut())
            _janela.Show()
            _janela.Activate()
        End Sub

        ''' <summary>Prints the pages on the printer that ActivePrinter names.</summary>
        Public Sub PrintOut(Optional Background As Object = Nothing)
            Dim locImpressora As VB6Printer = _word.Impressora()
            Dim locPaginas As List(Of Bitmap) = Paginas()
            locImpressora.Orientation = 1S
            For i As Integer = 0 To locPaginas.Count - 1
                If i > 0 Then locImpressora.NewPage()
                locImpressora.PaintPicture(locPaginas(i), 0, 0, locImpressora.ScaleWidth, locImpressora.ScaleHeight)
            Next
            locImpressora.EndDoc()
        End Sub

        ''' <summary>
        ''' The pages, drawn at 100 dots an inch on A4 as the Excel stand-in draws a sheet's: each paragraph's words wrapped
        ''' within the margins, a page break (character 12) or a full page beginning the next page.
        ''' </summary>
        Friend Function Paginas() As List(Of Bitmap)
            Const MARGEM As Integer = 98, LARGURA As Integer = 827, ALTURA As Integer = 1169
            Dim locPaginas As New List(Of Bitmap)
            Dim g As Graphics = Nothing
            Dim y As Single
            Using locFonte As New Font("Times New Roman", 12 * 100 / 72.0F, GraphicsUnit.Pixel)
                Dim NovaPagina = Sub()
                                     g?.Dispose()
                                     locPaginas.Add(New Bitmap(LARGURA, ALTURA) With {.Tag = New List(Of Microsoft.Office.Interop.Excel.Paginas.TextoDaPagina)})
                                     locPaginas.Last().SetResolution(100, 100)
                                     g = Graphics.FromImage(locPaginas.Last())
                                     g.Clear(Color.White)
                                     y = MARGEM
                                 End Sub
                Dim Escreve = Sub(parLinha As String)
                                  If y + locFonte.Height > ALTURA - MARGEM Then NovaPagina()
                                  g.DrawString(parLinha, locFonte, Brushes.Black, MARGEM, y)
                                  locPaginas.Last().Tag.Add(New Microsoft.Office.Interop.Excel.Paginas.TextoDaPagina With {.Texto = parLinha, .X = MARGEM * 0.72F, .Y = y * 0.72F, .Tamanho = 12})
                                  y += locFonte.Height
                              End Sub
                For Each locTrecho In Le().Texto.ToString().Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(ChrW(12))
                    NovaPagina()
                    For Each locParagrafo In locTrecho.Split(ChrW(13))
                        Dim locLinha As String = Nothing
                        For Each locPalavra In locParagrafo.Replace(vbTab, "    ").Split(" "c)
                            Dim locNova As String = If(locLinha Is Nothing, locPalavra, locLinha & " " & locPalavra)
                            If locLinha IsNot Nothing AndAlso g.MeasureString(locNova, locFonte).Width > LARGURA - 2 * MARGEM Then
                                Escreve(locLinha)
                                locNova = locPalavra
                            End If
                            locLinha = locNova
                        Next
                        Escreve(locLinha)
                    Next
                Next
            End Using
            g.Dispose()
            Return locPaginas
        End Function

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            _word.Documents.Lista.Remove(Me)
            If _word.ActiveDocument Is Me Then _word.ActiveDocument = _word.Documents.Lista.LastOrDefault()
        End Sub

        Friend Sub Acompanha(faixa As Range)
            _faixas.Add(faixa)
        End Sub

        ''' <summary>The document's text and text form fields as its file holds them now.</summary>
        Friend Function Le() As Conteudo
            Return Conteudo.De(If(File.Exists(FullName), File.ReadAllBytes(FullName), {}))
        End Function

        ''' <summary>The form field that begins at parInicio, changed by parAlteracao; with parResultado, it shows that text.</summary>
        Friend Sub Altera(parInicio As Integer, parAlteracao As Action(Of DadosCampo), Optional parResultado As String = Nothing)
            Dim locConteudo As Conteudo = Le()
            Dim locCampo As DadosCampo = locConteudo.CampoEm(parInicio)
            parAlteracao(locCampo)
            If parResultado Is Nothing Then
                File.WriteAllText(FullName, locConteudo.Rtf(), Encoding.ASCII)
            Else
                Edita(locConteudo, locCampo.Inicio, locCampo.Fim, parResultado, locCampo)
            End If
        End Sub

        ''' <summary>
        ''' Puts parTexto in place of the text from parInicio to parFim (the form fields within it go with it), as the
        ''' result of parCampo when one is given, writes the file, and moves the ranges that follow.
        ''' </summary>
        Friend Sub Edita(parInicio As Integer, parFim As Integer, parTexto As String, parCampo As DadosCampo)
            Edita(Le(), parInicio, parFim, parTexto, parCampo)
        End Sub

        ''' <summary>The text and text form fields of the file parArquivo in place of the text from parInicio to parFim.</summary>
        Friend Sub Insere(parInicio As Integer, parFim As Integer, parArquivo As String)
            Dim locInserido As Conteudo = Conteudo.De(_word.Arquivo(parArquivo))
            Edita(parInicio, parFim, locInserido.Texto.ToString(), Nothing)
            Dim locConteudo As Conteudo = Le()
            For Each locCampo In locInserido.Campos
                locCampo.Inicio += parInicio
                locCampo.Fim += parInicio
                locConteudo.Campos.Add(locCampo)
            Next
            File.WriteAllText(FullName, locConteudo.Rtf(), Encoding.ASCII)
        End Sub

        Private Sub Edita(parConteudo As Conteudo, parInicio As Integer, parFim As Integer, parTexto As String, parCampo As DadosCampo)
            Dim locDiferenca As Integer = parTexto.Length - (parFim - parInicio)

            parConteudo.Campos.RemoveAll(Function(c) parFim > parInicio AndAlso c.Inicio < parFim AndAlso c.Fim > parInicio)
            For Each locCampo In parConteudo.Campos
                If locCampo.Inicio >= parFim Then
                    locCampo.Inicio += locDiferenca
                    locCampo.Fim += locDiferenca
                ElseIf locCampo.Fim > parInicio Then
                    locCampo.Fim += locDiferenca
                End If
            Next
            parConteudo.Texto.Remove(parInicio, parFim - parInicio).Insert(parInicio, parTexto)
            If parCampo IsNot Nothing Then
                parCampo.Inicio = parInicio
                parCampo.Fim = parInicio + parTexto.Length
                parConteudo.Campos.Add(parCampo)
            End If
            File.WriteAllText(FullName, parConteudo.Rtf(), Encoding.ASCII)

            Dim locMove = Function(p As Integer) If(p <= parInicio, p, If(p >= parFim, p + locDiferenca, parInicio))
            For Each locFaixa In _faixas
                locFaixa.Start = locMove(locFaixa.Start)
                locFaixa.End = locMove(locFaixa.End)
            Next
        End Sub
    End Class

    ''' <summary>A stretch of a document's text, from Start to End (character positions); it follows the edits.</summary>
    Public Class Range
        Protected ReadOnly _documento As Document
        Public Property Start As Integer
        Public Property [End] As Integer

        Friend Sub New(documento As Document, inicio As Integer, fim As Integer)
            _documento = documento
            Start = inicio
            [End] = fim
            documento.Acompanha(Me)
        End Sub

        Public Property Text As String
            Get
                Return _documento.Le().Texto.ToString(Start, [End] - Start)
            End Get
            Set(value As String)
                _documento.Edita(Start, [End], value, Nothing)
            End Set
        End Property

        ''' <summary>To its end (wdCollapseEnd, 0) or its start.</summary>
        Public Sub Collapse(Optional Direction As Integer = 1)
            If Direction = 0 Then Start = [End] Else [End] = Start
        End Sub

        ''' <summary>A page break (wdPageBreak, 7) in place of the range.</summary>
        Public Sub InsertBreak(Optional Type As Integer = 7)
            If Type <> 7 Then Throw New NotSupportedException("InsertBreak(" & Type & ")")
            Text = ChrW(12)
        End Sub

        ''' <summary>A file's text and text form fields in place of the range.</summary>
        Public Sub InsertFile(FileName As String)
            _documento.Insere(Start, [End], FileName)
        End Sub
    End Class

    Public Class Selection
        Inherits Range

        Private Const WD_WITH_IN_TABLE As Integer = 12

        Friend Sub New(documento As Document)
            MyBase.New(documento, 0, 0)
        End Sub

        Public ReadOnly Property Range As Range
            Get
                Return New Range(_documento, Start, [End])
            End Get
        End Property

        ''' <summary>The tables of the selection: the document holds none.</summary>
        Public ReadOnly Property Tables As New Tables

        ''' <summary>wdWithInTable: whether the selection is in a table (the document holds none).</summary>
        Public Function Information(Type As Integer) As Object
            If Type <> WD_WITH_IN_TABLE Then Throw New NotSupportedException("Information(" & Type & ")")
            Return Tables.Count > 0
        End Function
    End Class

    Public Class Tables
        Public ReadOnly Property Count As Integer = 0
    End Class

    Public Class FormFields
        Implements IEnumerable

        Private Const WD_FIELD_FORM_TEXT_INPUT As Integer = 70
        Private ReadOnly _documento As Document

        Friend Sub New(documento As Document)
            _documento = documento
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return _documento.Le().Campos.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Integer) As FormField
            Get
                Return Lista()(Index - 1)
            End Get
        End Property

        ''' <summary>A text form field in place of the range's text; a selection there moves past it, as after typing.</summary>
        Public Function Add(Range As Range, Type As Integer) As FormField
            If Type <> WD_FIELD_FORM_TEXT_INPUT Then Throw New NotSupportedException("FormFields.Add(" & Type & ")")
            Dim locSelecao As Selection = _documento.Selecao
            Dim locNaSelecao As Boolean = locSelecao.Start = Range.Start AndAlso locSelecao.End = Range.End
            Dim locInicio As Integer = Range.Start
            _documento.Edita(Range.Start, Range.End, Document.CAMPO_VAZIO, New DadosCampo)
            Dim locFim As Integer = locInicio + Document.CAMPO_VAZIO.Length
            If locNaSelecao Then
                locSelecao.Start = locFim
                locSelecao.End = locFim
            End If
            Return New FormField(_documento, New Range(_documento, locInicio, locFim))
        End Function

        Private Function Lista() As List(Of FormField)
            Return _documento.Le().Campos.Select(Function(c) New FormField(_documento, New Range(_documento, c.Inicio, c.Fim))).ToList()
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Lista().GetEnumerator()
        End Function
    End Class

    Public Class FormField
        Private ReadOnly _documento As Document

        Friend Sub New(documento As Document, faixa As Range)
            _documento = documento
            Range = faixa
        End Sub

        Public ReadOnly Property Range As Range
        Public ReadOnly Property TextInput As New TextInput(Me)

        Friend Function Dados() As DadosCampo
            Return _documento.Le().CampoEm(Range.Start)
        End Function

        Friend Sub Altera(parAlteracao As Action(Of DadosCampo), Optional parResultado As String = Nothing)
            _documento.Altera(Range.Start, parAlteracao, parResultado)
        End Sub

        Public Property Name As String
            Get
                Return Dados().Nome
            End Get
            Set(value As String)
                Altera(Sub(c) c.Nome = value)
            End Set
        End Property

        Public Property StatusText As String
            Get
                Return Dados().Status
            End Get
            Set(value As String)
                Altera(Sub(c) c.Status = value)
            End Set
        End Property

        Public Property OwnStatus As Boolean
            Get
                Return Dados().StatusProprio
            End Get
            Set(value As Boolean)
                Altera(Sub(c) c.StatusProprio = value)
            End Set
        End Property

        ''' <summary>Deletes the field with the text it shows.</summary>
        Public Sub Delete()
            Dim locCampo As DadosCampo = Dados()
            _documento.Edita(locCampo.Inicio, locCampo.Fim, "", Nothing)
        End Sub
    End Class

    Public Class TextInput
        Private ReadOnly _campo As FormField

        Friend Sub New(campo As FormField)
            _campo = campo
        End Sub

        Public ReadOnly Property [Default] As String
            Get
                Return _campo.Dados().Padrao
            End Get
        End Property

        Public ReadOnly Property Format As String
            Get
                Return _campo.Dados().Formato
            End Get
        End Property

        ''' <summary>The kind (0, regular text), default text (which the field then shows), format and whether it can be filled in.</summary>
        Public Sub EditType(Type As Integer, Optional [Default] As String = Nothing, Optional Format As String = Nothing, Optional Enabled As Boolean = True)
            If Type <> 0 Then Throw New NotSupportedException("EditType(" & Type & ")")
            _campo.Altera(Sub(c)
                              If [Default] IsNot Nothing Then c.Padrao = [Default]
                              If Format IsNot Nothing Then c.Formato = Format
                              c.Protegido = Not Enabled
                          End Sub, If([Default] Is Nothing, Nothing, If([Default] = "", Document.CAMPO_VAZIO, [Default])))
        End Sub
    End Class

    ''' <summary>The bookmarks of a document: those that its form fields are kept under, by their names.</summary>
    Public Class Bookmarks
        Implements IEnumerable

        Private ReadOnly _documento As Document

        Friend Sub New(documento As Document)
            _documento = documento
        End Sub

        Public Function Exists(Name As String) As Boolean
            Return _documento.Le().Campos.Any(Function(c) String.Equals(c.Nome, Name, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return _documento.Le().Campos.Where(Function(c) c.Nome <> "").Select(Function(c) New Bookmark(_documento, New Range(_documento, c.Inicio, c.Fim))).ToList().GetEnumerator()
        End Function
    End Class

    Public Class Bookmark
        Private ReadOnly _documento As Document

        Friend Sub New(documento As Document, faixa As Range)
            _documento = documento
            Range = faixa
        End Sub

        Public ReadOnly Property Range As Range

        Public ReadOnly Property Empty As Boolean
            Get
                Return Range.Start = Range.End
            End Get
        End Property

        Public Sub [Select]()
            _documento.Selecao.Start = Range.Start
            _documento.Selecao.End = Range.End
        End Sub
    End Class

    ''' <summary>Word's dialog boxes, by their number: the form field's options (wdDialogFormFieldOptions, 353).</summary>
    Public Class Dialogs
        Private ReadOnly _word As Application

        Friend Sub New(word As Application)
            _word = word
        End Sub

        Default Public ReadOnly Property Item(Index As Integer) As Dialog
            Get
                If Index <> Dialog.WD_DIALOG_FORM_FIELD_OPTIONS Then Throw New NotSupportedException("Dialogs(" & Index & ")")
                Return New Dialog(_word)
            End Get
        End Property
    End Class

    ''' <summary>The form field options dialog: Update reads the options of the form field at the selection.</summary>
    Public Class Dialog
        Friend Const WD_DIALOG_FORM_FIELD_OPTIONS As Integer = 353
        Private ReadOnly _word As Application

        Friend Sub New(word As Application)
            _word = word
        End Sub

        Public Property Name As String = ""
        Public Property TextDefault As String = ""

        Public Sub Update()
            Dim locSelecao As Selection = _word.Selection
            Dim locCampo As DadosCampo = _word.ActiveDocument.Le().Campos.FirstOrDefault(Function(c) c.Inicio <= locSelecao.Start AndAlso locSelecao.Start < c.Fim)
            If locCampo Is Nothing Then Throw New InvalidOperationException("A seleção não contém um campo de formulário.")
            Name = locCampo.Nome
            TextDefault = locCampo.Padrao
        End Sub
    End Class

    ''' <summary>A text form field as the file keeps it: where its result lies in the text, and its options.</summary>
    Friend Class DadosCampo
        Public Inicio As Integer
        Public Fim As Integer
        Public Nome As String = ""
        Public Padrao As String = ""
        Public Formato As String = ""
        Public Status As String = ""
        Public StatusProprio As Boolean
        Public Protegido As Boolean
        ''' <summary>The field's instruction, while the file is read (FORMTEXT for a text form field).</summary>
        Public ReadOnly Instrucao As New StringBuilder
    End Class

    ''' <summary>A document's content: its text and the text form fields over it; read from and written as its file.</summary>
    Friend Class Conteudo
        Public ReadOnly Texto As New StringBuilder
        Public ReadOnly Campos As New List(Of DadosCampo)

        Public Function CampoEm(parInicio As Integer) As DadosCampo
            Return Campos.First(Function(c) c.Inicio = parInicio)
        End Function

        ''' <summary>The content of a file: RTF when it begins as RTF does, else plain text.</summary>
        Public Shared Function De(parArquivo As Byte()) As Conteudo
            Dim locTexto As String = Encoding.Default.GetString(parArquivo)
            If locTexto.StartsWith("{\rtf") Then Return LeRtf(locTexto)
            Dim locConteudo As New Conteudo
            locConteudo.Texto.Append(locTexto)
            Return locConteudo
        End Function

        Public Function Rtf() As String
            Dim locRtf As New StringBuilder("{\rtf1\ansi\ansicpg1252\deff0{\fonttbl{\f0 Times New Roman;}}" & vbCrLf & "\pard ")
            Dim locPosicao As Integer = 0

            For Each locCampo In Campos.OrderBy(Function(c) c.Inicio)
                Escreve(locRtf, Texto.ToString(locPosicao, locCampo.Inicio - locPosicao))
                locRtf.Append("{\field{\*\fldinst{ FORMTEXT {\*\formfield{\fftype0\fftypetxt0")
                If locCampo.StatusProprio Then locRtf.Append("\ffownstat")
                If locCampo.Protegido Then locRtf.Append("\ffprot")
                For Each locOpcao In {("ffname", locCampo.Nome), ("ffdeftext", locCampo.Padrao), ("ffformat", locCampo.Formato), ("ffstattext", locCampo.Status)}
                    locRtf.Append("{\*\" & locOpcao.Item1 & " ")
                    Escreve(locRtf, locOpcao.Item2)
                    locRtf.Append("}")
                Next
                locRtf.Append("}}}}{\fldrslt{")
                Escreve(locRtf, Texto.ToString(locCampo.Inicio, locCampo.Fim - locCampo.Inicio))
                locRtf.Append("}}}")
                locPosicao = locCampo.Fim
            Next
            Escreve(locRtf, Texto.ToString(locPosicao, Texto.Length - locPosicao))
            Return locRtf.Append("}").ToString()
        End Function

        Private Shared Sub Escreve(parRtf As StringBuilder, parTexto As String)
            For i As Integer = 0 To parTexto.Length - 1
                Dim c As Char = parTexto(i)
                Select Case c
                    Case "\"c, "{"c, "}"c
                        parRtf.Append("\"c).Append(c)
                    Case ChrW(13)
                        If i + 1 >= parTexto.Length OrElse parTexto(i + 1) <> ChrW(10) Then parRtf.Append("\par" & vbCrLf)
                    Case ChrW(10)
                        parRtf.Append("\par" & vbCrLf)
                    Case ChrW(9)
                        parRtf.Append("\tab ")
                    Case ChrW(12)
                        parRtf.Append("\page" & vbCrLf)
                    Case Else
                        If AscW(c) < 128 Then parRtf.Append(c) Else parRtf.Append("\u" & CShort(If(AscW(c) > 32767, AscW(c) - 65536, AscW(c))) & "?")
                End Select
            Next
        End Sub

        ''' <summary>What a group of the RTF text is: where its text goes, and the field it belongs to.</summary>
        Private Class Grupo
            Public Destino As String = ""
            Public Campo As DadosCampo
            ''' <summary>This group is a field's result (\fldrslt), which began at InicioResultado.</summary>
            Public Resultado As Boolean
            Public InicioResultado As Integer
            Public Ignoravel As Boolean

            Public Function Filho() As Grupo
                Return New Grupo With {.Destino = Destino, .Campo = Campo}
            End Function
        End Class

        Private Shared ReadOnly DESTINOS_IGNORADOS As String() = {"fonttbl", "colortbl", "stylesheet", "info", "pict", "object", "header", "headerl", "headerr", "headerf",
                                                                  "footer", "footerl", "footerr", "footerf", "footnote", "listtable", "listoverridetable", "rsidtbl",
                                                                  "generator", "themedata", "colorschememapping", "latentstyles", "datastore", "xmlnstbl", "filetbl", "revtbl"}

        ''' <summary>The text and text form fields of an RTF text (other formatting is passed over).</summary>
        Private Shared Function LeRtf(parRtf As String) As Conteudo
            Dim locConteudo As New Conteudo
            Dim locPilha As New Stack(Of Grupo)
            Dim locGrupo As New Grupo
            Dim locPular As Integer = 0
            Dim locPularU As Integer = 1
            Dim i As Integer = 0

            Dim Acrescenta = Sub(c As Char)
                                 If locPular > 0 Then
                                     locPular -= 1
                                     Return
                                 End If
                                 If locGrupo.Destino = "" Then
                                     locConteudo.Texto.Append(c)
                                     Return
                                 End If
                                 If locGrupo.Campo Is Nothing Then Return
                                 Select Case locGrupo.Destino
                                     Case "fldinst" : locGrupo.Campo.Instrucao.Append(c)
                                     Case "ffname" : locGrupo.Campo.Nome &= c
                                     Case "ffdeftext" : locGrupo.Campo.Padrao &= c
                                     Case "ffformat" : locGrupo.Campo.Formato &= c
                                     Case "ffstattext" : locGrupo.Campo.Status &= c
                                 End Select
                             End Sub

            Do While i < parRtf.Length
                Dim c As Char = parRtf(i)
                i += 1
                If c = "{"c Then
                    locPilha.Push(locGrupo)
                    locGrupo = locGrupo.Filho()
                ElseIf c = "}"c Then
                    If locGrupo.Resultado AndAlso locGrupo.Campo.Instrucao.ToString().Trim().StartsWith("FORMTEXT") Then
                        locGrupo.Campo.Inicio = locGrupo.InicioResultado
                        locGrupo.Campo.Fim = locConteudo.Texto.Length
                        locConteudo.Campos.Add(locGrupo.Campo)
                    End If
                    If locPilha.Count > 0 Then locGrupo = locPilha.Pop()
                ElseIf c = "\"c AndAlso i < parRtf.Length Then
                    Dim n As Char = parRtf(i)
                    If Char.IsLetter(n) Then
                        Dim locInicio As Integer = i
                        Do While i < parRtf.Length AndAlso Char.IsLetter(parRtf(i))
                            i += 1
                        Loop
                        Dim locPalavra As String = parRtf.Substring(locInicio, i - locInicio)
                        locInicio = i
                        If i < parRtf.Length AndAlso parRtf(i) = "-"c Then i += 1
                        Do While i < parRtf.Length AndAlso Char.IsDigit(parRtf(i))
                            i += 1
                        Loop
                        Dim locParametro As Integer? = If(i > locInicio AndAlso parRtf(i - 1) <> "-"c, CInt(parRtf.Substring(locInicio, i - locInicio)), CType(Nothing, Integer?))
                        If i < parRtf.Length AndAlso parRtf(i) = " "c Then i += 1

                        If locGrupo.Ignoravel AndAlso Not {"fldinst", "formfield", "ffname", "ffdeftext", "ffformat", "ffstattext"}.Contains(locPalavra) Then
                            locGrupo.Destino = "skip"
                        End If
                        locGrupo.Ignoravel = False
                        Select Case locPalavra
                            Case "par", "line", "sect" : Acrescenta(ChrW(13)) : Acrescenta(ChrW(10))
                            Case "page" : Acrescenta(ChrW(12))
                            Case "tab" : Acrescenta(ChrW(9))
                            Case "u"
                                Acrescenta(ChrW(If(locParametro.GetValueOrDefault() < 0, locParametro.GetValueOrDefault() + 65536, locParametro.GetValueOrDefault())))
                                locPular = locPularU
                            Case "uc" : locPularU = locParametro.GetValueOrDefault()
                            Case "field" : locGrupo.Campo = New DadosCampo
                            Case "fldinst", "formfield", "ffname", "ffdeftext", "ffformat", "ffstattext" : locGrupo.Destino = locPalavra
                            Case "fldrslt"
                                locGrupo.Destino = ""
                                locGrupo.Resultado = locGrupo.Campo IsNot Nothing
                                locGrupo.InicioResultado = locConteudo.Texto.Length
                            Case "ffownstat", "ffprot"
                                If locGrupo.Campo IsNot Nothing AndAlso locPalavra = "ffownstat" Then locGrupo.Campo.StatusProprio = locParametro.GetValueOrDefault(1) <> 0
                                If locGrupo.Campo IsNot Nothing AndAlso locPalavra = "ffprot" Then locGrupo.Campo.Protegido = locParametro.GetValueOrDefault(1) <> 0
                            Case "bin" : i += locParametro.GetValueOrDefault()
                            Case Else
                                If DESTINOS_IGNORADOS.Contains(locPalavra) Then locGrupo.Destino = "skip"
                        End Select
                    Else
                        i += 1
                        Select Case n
                            Case "'"c
                                Acrescenta(Encoding.GetEncoding(1252).GetString({Convert.ToByte(parRtf.Substring(i, 2), 16)})(0))
                                i += 2
                            Case "*"c : locGrupo.Ignoravel = True
                            Case "~"c : Acrescenta(ChrW(160))
                            Case "_"c : Acrescenta("-"c)
                            Case "\"c, "{"c, "}"c : Acrescenta(n)
                            Case ChrW(13), ChrW(10) : Acrescenta(ChrW(13)) : Acrescenta(ChrW(10))
                        End Select
                    End If
                ElseIf c <> ChrW(13) AndAlso c <> ChrW(10) Then
                    Acrescenta(c)
                End If
            Loop
            Return locConteudo
        End Function
    End Class

End Namespace
