' Stand-in for Microsoft Excel's automation objects (Excel.Application, COM; not to be had): the members that 026's
' spreadsheet reports (modSUEXCEL's Excel branches, chosen in frmConfiguracoesRelatorioXLS) and Visualização de
' Planilhas (frmVisualizacaoRelatorioXLS) call. A workbook is an EPPlus package kept in its file (Office Open XML
' whatever the name's extension, encrypted when saved with a password); a range is a block of the package's cells.
' PrintOut draws the sheet's pages (column widths, row heights, fonts, fills, borders, merged cells, header and
' footer, page breaks, title rows, zoom) and prints them on 028's VB6 printer that ActivePrinter names (the program's
' current printer until the program names another); PrintPreview shows those pages in a window whose Imprimir prints
' them; ExportAsFixedFormat writes them as a PDF file.
Imports System.Drawing
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports OfficeOpenXml
Imports OfficeOpenXml.Style
Imports VBLibrary

Namespace Microsoft.Office.Interop.Excel

    <System.Runtime.InteropServices.ProgId("Excel.Application")>
    Public Class Application
        ''' <summary>
        ''' This is a fixed value in this stub; Excel reports the version that is installed.
        ''' </summary>
        Public ReadOnly Property Version As String = "16.0"
        ''' <summary>
        ''' Visible is only kept, and Quit clears it. No window appears whatever its value, while
        ''' Excel shows its own window when it is True.
        ''' </summary>
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean = True
        ''' <summary>"device em port": the program's current printer until the program names another.</summary>
        Public Property ActivePrinter As String = VisualBasic6_Support.Printer6.DeviceName & " em " & VisualBasic6_Support.Printer6.Port
        Public ReadOnly Property Workbooks As Workbooks
        Public ReadOnly Property LanguageSettings As New LanguageSettings
        Public Property Selection As Object
        Friend Copiado As Range

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property ActiveWorkbook As Workbook
            Get
                ' This is the workbook added or opened last that is still open, since nothing here
                ' activates another. In Excel the active workbook follows whichever workbook
                ' window is brought to the front.
                Return Workbooks.Lista.LastOrDefault()
            End Get
        End Property

        Public ReadOnly Property ActiveSheet As Worksheet
            Get
                Return ActiveWorkbook?.ActiveSheet
            End Get
        End Property

        Public Function CentimetersToPoints(Centimeters As Double) As Double
            Return Centimeters * 72 / 2.54
        End Function

        ''' <summary>A one-cell reference from R1C1 to A1 (relative), the conversion the program asks for.</summary>
        Public Function ConvertFormula(Formula As String, FromReferenceStyle As Integer, Optional ToReferenceStyle As Object = Nothing, Optional ToAbsolute As Object = Nothing) As String
            ' Only a bare R<row>C<col> text is converted; any other text throws on the empty
            ' match, and ToReferenceStyle and ToAbsolute are not read. R5C3 gives C5 with no
            ' dollar signs, while Excel, with ToAbsolute omitted, keeps the absolute R1C1
            ' reference as $C$5.
            Dim m As Match = Regex.Match(Formula, "^R(\d+)C(\d+)$")
            Return ExcelCellBase.GetAddress(CInt(m.Groups(1).Value), CInt(m.Groups(2).Value))
        End Function

        Public Sub Quit()
            ' Workbooks are closed without saving and without a prompt, whatever DisplayAlerts
            ' says.
            Workbooks.Lista.ToList().ForEach(Sub(w) w.Close())
            Visible = False
        End Sub

        ''' <summary>The printer that ActivePrinter names ("device em port", "device on port"), else the system's default.</summary>
        Friend Function Impressora() As VB6Printer
            Return If(VisualBasic6_Support.Printers6.FirstOrDefault(Function(p) ActivePrinter.StartsWith(p.DeviceName & " ")), New VB6Printer())
        End Function
    End Class

    Public Class LanguageSettings
        ''' <summary>Office in Brazilian Portuguese.</summary>
        Public ReadOnly Property LanguageID(Id As Integer) As Integer
            Get
                ' The Id asked for is not read, so every query answers 1046. Excel answers the
                ' language set for that setting.
                Return 1046
            End Get
        End Property
    End Class

    Public Class Workbooks
        Private ReadOnly _excel As Application
        Friend ReadOnly Lista As New List(Of Workbook)

        Friend Sub New(excel As Application)
            _excel = excel
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property

        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim pacote As New ExcelPackage()
            pacote.Workbook.Worksheets.Add("Plan1")
            ' Template is not read. The workbook gets one sheet named Plan1 and a full path in the
            ' current folder ending in .xlsx. In Excel a new workbook's FullName is its bare name
            ' until it is saved.
            Return Abre(New Workbook(_excel, pacote, Path.GetFullPath("Pasta" & (Lista.Count + 1) & ".xlsx"), Nothing))
        End Function

        ''' <summary>The password opens an encrypted file; a file without one opens as it is.</summary>
        Public Function Open(FileName As String, Optional UpdateLinks As Object = Nothing, Optional [ReadOnly] As Object = Nothing, Optional Format As Object = Nothing,
                             Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing) As Workbook
            Dim arquivo As New FileInfo(FileName)
            ' A missing file raises FileNotFoundException here, where Excel raises a COM error.
            ' UpdateLinks, ReadOnly, Format and WriteResPassword are not read, and only Office
            ' Open XML packages open, where Excel also opens .xls and text files.
            If Not arquivo.Exists Then Throw New FileNotFoundException("O Excel não encontrou o arquivo.", FileName)
            Dim pacote As ExcelPackage
            Dim senha As String = Nothing
            Try
                pacote = New ExcelPackage(arquivo)
            Catch ex As Exception When Password IsNot Nothing
                senha = CStr(Password)
                pacote = New ExcelPackage(arquivo, senha)
            End Try
            Return Abre(New Workbook(_excel, pacote, arquivo.FullName, senha))
        End Function

        Private Function Abre(livro As Workbook) As Workbook
            Lista.Add(livro)
            Return livro
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly Pacote As ExcelPackage
        Private _senha As String
        Public ReadOnly Property Application As Application
        Public ReadOnly Property Worksheets As Sheets
        Public Property FullName As String
        Public Property ActiveSheet As Worksheet

        Friend Sub New(excel As Application, pacote As ExcelPackage, nome As String, senha As String)
            Application = excel
            Me.Pacote = pacote
            FullName = nome
            _senha = senha
            Worksheets = New Sheets(Me)
            ActiveSheet = Worksheets.Lista.FirstOrDefault(Function(f) f.Folha.View.TabSelected)
            If ActiveSheet Is Nothing Then ActiveSheet = Worksheets.Lista.First()
        End Sub

        Public ReadOnly Property Sheets As Sheets
            Get
                Return Worksheets
            End Get
        End Property

        Public ReadOnly Property Name As String
            Get
                Return Path.GetFileName(FullName)
            End Get
        End Property

        Public Sub Save()
            If _senha Is Nothing Then Pacote.SaveAs(New FileInfo(FullName)) Else Pacote.SaveAs(New FileInfo(FullName), _senha)
        End Sub

        ''' <summary>The file under the name given; Password encrypts it (WriteResPassword, Excel's write protection, is not kept).</summary>
        Public Sub SaveAs(Optional FileName As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing,
                          Optional WriteResPassword As Object = Nothing)
            ' FileFormat is not read. The package is always written as Office Open XML whatever
            ' the format or extension asked for, where Excel writes the format given, such as the
            ' older .xls.
            If FileName IsNot Nothing Then FullName = Path.GetFullPath(CStr(FileName))
            If Password IsNot Nothing AndAlso Not TypeOf Password Is System.Reflection.Missing Then _senha = CStr(Password)
            Save()
        End Sub

        Public Sub Close(Optional SaveChanges As Object = Nothing)
            ' SaveChanges is not read and nothing is written, so a workbook closed with
            ' SaveChanges True loses its changes, which Excel would save.
            Application.Workbooks.Lista.Remove(Me)
        End Sub

        ''' <summary>Prints the active sheet, as Excel prints the sheets selected.</summary>
        Public Sub PrintOut(Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional Copies As Object = Nothing)
            ActiveSheet.PrintOut(From, [To], Copies)
        End Sub

        ''' <summary>Type 0 (xlTypePDF): the pages of the visible sheets, as PrintOut draws them, in a PDF file.</summary>
        Public Sub ExportAsFixedFormat(Type As Integer, Filename As String)
            Dim paginas As New List(Of Bitmap)
            For Each folha In Worksheets.Lista.Where(Function(f) f.Visible = -1)
                paginas.AddRange(Excel.Paginas.Desenha(folha, Name))
            Next
            Excel.Paginas.EscrevePdf(paginas, Path.GetFullPath(Filename))
        End Sub

        ''' <summary>The active sheet's pages in a window, until the user closes it (or prints them).</summary>
        Public Sub PrintPreview()
            Using janela As New Visualizacao(Paginas.Desenha(ActiveSheet, Name), Name, Sub() ActiveSheet.PrintOut())
                janela.ShowDialog()
            End Using
        End Sub
    End Class

    Public Class Sheets
        Implements IEnumerable
        Private ReadOnly _livro As Workbook
        Friend ReadOnly Lista As New List(Of Worksheet)

        Friend Sub New(livro As Workbook)
            _livro = livro
            For Each folha In livro.Pacote.Workbook.Worksheets
                Lista.Add(New Worksheet(livro, folha))
            Next
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Lista.Count
            End Get
        End Property

        ''' <summary>By position (from 1) or by name.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                If TypeOf Index Is String Then Return Lista.First(Function(f) String.Equals(f.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                Return Lista(CInt(Index) - 1)
            End Get
        End Property

        ''' <summary>A new sheet after the one given (before the first one by default).</summary>
        Public Function Add(Optional Before As Object = Nothing, Optional After As Object = Nothing, Optional Count As Object = Nothing, Optional Type As Object = Nothing) As Worksheet
            Dim nome As String = "Plan1"
            Dim n As Integer = 1
            Do While Lista.Any(Function(f) String.Equals(f.Name, nome, StringComparison.OrdinalIgnoreCase))
                n += 1
                nome = "Plan" & n
            Loop
            Dim nova As New Worksheet(_livro, _livro.Pacote.Workbook.Worksheets.Add(nome))
            ' With neither Before nor After, the sheet goes before the first sheet, where Excel
            ' puts it before the active sheet. Count and Type are not read, so each call adds one
            ' worksheet.
            Dim referencia As Worksheet = If(TryCast(After, Worksheet), If(TryCast(Before, Worksheet), Lista.First()))
            If TypeOf After Is Worksheet Then
                _livro.Pacote.Workbook.Worksheets.MoveAfter(nome, referencia.Name)
                Lista.Insert(Lista.IndexOf(referencia) + 1, nova)
            Else
                _livro.Pacote.Workbook.Worksheets.MoveBefore(nome, referencia.Name)
                Lista.Insert(Lista.IndexOf(referencia), nova)
            End If
            _livro.ActiveSheet = nova
            Return nova
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Lista.GetEnumerator()
        End Function
    End Class

    Public Class Worksheet
        Private ReadOnly _livro As Workbook
        Friend ReadOnly Folha As ExcelWorksheet
        Friend PrimeiraPagina As Integer

        Friend Sub New(livro As Workbook, folha As ExcelWorksheet)
            _livro = livro
            Me.Folha = folha
        End Sub

        Public ReadOnly Property Application As Application
            Get
                Return _livro.Application
            End Get
        End Property

        Public Property Name As String
            Get
                Return Folha.Name
            End Get
            Set(value As String)
                Folha.Name = value
            End Set
        End Property

        ''' <summary>-1 shown, 0 hidden, 2 very hidden (XlSheetVisibility).</summary>
        Public Property Visible As Integer
            Get
                Return If(Folha.Hidden = eWorkSheetHidden.Visible, -1, If(Folha.Hidden = eWorkSheetHidden.Hidden, 0, 2))
            End Get
            Set(value As Integer)
                Folha.Hidden = If(value = 2, eWorkSheetHidden.VeryHidden, If(value = 0, eWorkSheetHidden.Hidden, eWorkSheetHidden.Visible))
            End Set
        End Property

        Public Sub [Select](Optional Replace As Object = Nothing)
            Activate()
        End Sub

        Public Sub Activate()
            _livro.ActiveSheet = Me
        End Sub

        Public Sub Delete()
            _livro.Pacote.Workbook.Worksheets.Delete(Folha)
            _livro.Worksheets.Lista.Remove(Me)
            If _livro.ActiveSheet Is Me Then _livro.ActiveSheet = _livro.Worksheets.Lista.First()
        End Sub

        ''' <summary>A cell; set, its value (the range's default member).</summary>
        Public Property Cells(Optional RowIndex As Object = Nothing, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If RowIndex Is Nothing Then Return New Excel.Range(Me, 1, 1, ExcelPackage.MaxRows, ExcelPackage.MaxColumns)
                Return New Excel.Range(Me, CInt(RowIndex), CInt(ColumnIndex), CInt(RowIndex), CInt(ColumnIndex))
            End Get
            Set(value As Object)
                CType(Cells(RowIndex, ColumnIndex), Range).Value = value
            End Set
        End Property

        ''' <summary>The block between two cells, or of an address ("IV65536", "A1:B2"); set, its value.</summary>
        Public Property Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Object
            Get
                Dim a As Range = If(TryCast(Cell1, Range), Endereco(CStr(Cell1)))
                Dim b As Range = If(TryCast(Cell2, Range), a)
                Return New Excel.Range(Me, Math.Min(a.Linha1, b.Linha1), Math.Min(a.Coluna1, b.Coluna1), Math.Max(a.Linha2, b.Linha2), Math.Max(a.Coluna2, b.Coluna2))
            End Get
            Set(value As Object)
                CType(Range(Cell1, Cell2), Range).Value = value
            End Set
        End Property

        Private Function Endereco(texto As String) As Range
            Dim e As New ExcelAddress(texto)
            Return New Excel.Range(Me, e.Start.Row, e.Start.Column, e.End.Row, e.End.Column)
        End Function

        Public ReadOnly Property Columns(Optional Index As Object = Nothing) As Range
            Get
                Return New Excel.Range(Me, 1, CInt(Index), ExcelPackage.MaxRows, CInt(Index))
            End Get
        End Property

        ''' <summary>A row by number, or rows by "3:5".</summary>
        Public ReadOnly Property Rows(Optional Index As Object = Nothing) As Range
            Get
                Dim partes As String() = CStr(Index).Split(":"c)
                Return New Excel.Range(Me, CInt(partes(0)), 1, CInt(partes(partes.Length - 1)), ExcelPackage.MaxColumns)
            End Get
        End Property

        Public ReadOnly Property PageSetup As PageSetup
            Get
                Return New Excel.PageSetup(Me)
            End Get
        End Property

        Public ReadOnly Property HPageBreaks As PageBreaks
            Get
                Return New PageBreaks(True)
            End Get
        End Property

        Public ReadOnly Property VPageBreaks As PageBreaks
            Get
                Return New PageBreaks(False)
            End Get
        End Property

        ''' <summary>What Range.Copy took, at the destination.</summary>
        Public Sub Paste(Optional Destination As Object = Nothing, Optional Link As Object = Nothing)
            Dim origem As Range = Application.Copiado
            ' Link is not read. The cells pasted are the source's cells as they stand at paste
            ' time, since Range.Copy only records the range.
            Dim destino As Range = If(TryCast(Destination, Range), TryCast(Application.Selection, Range))
            origem.Celulas.Copy(Folha.Cells(destino.Linha1, destino.Coluna1))
        End Sub

        Public Sub Protect(Optional Password As Object = Nothing, Optional DrawingObjects As Object = Nothing, Optional Contents As Object = Nothing,
                           Optional Scenarios As Object = Nothing)
            Folha.Protection.IsProtected = True
            If Password IsNot Nothing Then Folha.Protection.SetPassword(CStr(Password))
        End Sub

        Public Sub PrintOut(Optional From As Object = Nothing, Optional [To] As Object = Nothing, Optional Copies As Object = Nothing)
            Dim imagens As List(Of Bitmap) = Paginas.Desenha(Me, _livro.Name)
            If imagens.Count = 0 Then Return
            Dim primeira As Integer = If(IsNumeric(From), CInt(From), 1)
            Dim ultima As Integer = Math.Min(If(IsNumeric([To]), CInt([To]), imagens.Count), imagens.Count)
            Dim impressora As VB6Printer = Application.Impressora()
            impressora.Orientation = If(Paginas.Paisagem(Folha), 2S, 1S)
            For copia As Integer = 1 To If(IsNumeric(Copies), CInt(Copies), 1)
                For pagina As Integer = primeira To ultima
                    If copia > 1 OrElse pagina > primeira Then impressora.NewPage()
                    impressora.PaintPicture(imagens(pagina - 1), 0, 0, impressora.ScaleWidth, impressora.ScaleHeight)
                Next
            Next
            impressora.EndDoc()
        End Sub
    End Class

    ''' <summary>A block of cells (Linha1, Coluna1)-(Linha2, Coluna2) of a sheet.</summary>
    Public Class Range
        Private ReadOnly _folha As Worksheet
        Friend ReadOnly Linha1, Coluna1, Linha2, Coluna2 As Integer

        Friend Sub New(folha As Worksheet, linha1 As Integer, coluna1 As Integer, linha2 As Integer, coluna2 As Integer)
            _folha = folha
            Me.Linha1 = linha1 : Me.Coluna1 = coluna1 : Me.Linha2 = linha2 : Me.Coluna2 = coluna2
        End Sub

        Friend ReadOnly Property Celulas As ExcelRange
            Get
                Return _folha.Folha.Cells(Linha1, Coluna1, Linha2, Coluna2)
            End Get
        End Property

        Private ReadOnly Property Estilo As ExcelStyle
            Get
                Return Celulas.Style
            End Get
        End Property

        ''' <summary>The first cell's value; set, every cell's (a date with no format of its own shows as a date).</summary>
        Public Property Value As Object
            Get
                Return _folha.Folha.Cells(Linha1, Coluna1).Value
            End Get
            Set(value As Object)
                Celulas.Value = value
                If TypeOf value Is Date AndAlso Estilo.Numberformat.Format = "General" Then Estilo.Numberformat.Format = "dd/mm/yyyy"
            End Set
        End Property

        Public Property NumberFormat As String
            Get
                Return Estilo.Numberformat.Format
            End Get
            Set(value As String)
                Estilo.Numberformat.Format = If(value = "", "General", value)
            End Set
        End Property

        ''' <summary>xlLeft -4131, xlRight -4152, xlCenter -4108, xlJustify -4130.</summary>
        Public Property HorizontalAlignment As Integer
            Get
                ' This is a fixed value: reading gives 1 whatever was set, where Excel returns the
                ' range's own alignment.
                Return 1
            End Get
            Set(value As Integer)
                Estilo.HorizontalAlignment = If(value = -4131, ExcelHorizontalAlignment.Left, If(value = -4152, ExcelHorizontalAlignment.Right,
                                             If(value = -4108, ExcelHorizontalAlignment.Center, If(value = -4130, ExcelHorizontalAlignment.Justify, ExcelHorizontalAlignment.General))))
            End Set
        End Property

        ''' <summary>xlTop -4160, xlCenter -4108, xlBottom -4107, xlJustify -4130.</summary>
        Public Property VerticalAlignment As Integer
            Get
                ' Likewise, reading always gives -4107, the bottom alignment, whatever was set.
                Return -4107
            End Get
            Set(value As Integer)
                Estilo.VerticalAlignment = If(value = -4160, ExcelVerticalAlignment.Top, If(value = -4108, ExcelVerticalAlignment.Center,
                                           If(value = -4130, ExcelVerticalAlignment.Justify, ExcelVerticalAlignment.Bottom)))
            End Set
        End Property

        ''' <summary>Degrees, or xlHorizontal -4128, xlUpward -4171, xlDownward -4170, xlVertical -4166.</summary>
        Public Property Orientation As Integer
            Get
                ' This returns EPPlus's rotation, not Excel's degrees. After setting -45 it reads
                ' 135, where Excel reads -45.
                Return Estilo.TextRotation
            End Get
            Set(value As Integer)
                ' xlUpward becomes 90 and xlDownward 180. Other negative degrees n become 90 - n,
                ' so -45 gives 135. Values over 90 become 0 rather than raising an error as in
                ' Excel.
                Estilo.TextRotation = If(value = -4171, 90, If(value = -4170, 180, If(value = -4166, 255, If(value < 0, -value + 90, If(value > 90, 0, value)))))
            End Set
        End Property

        Public Property WrapText As Boolean
            Get
                Return Estilo.WrapText
            End Get
            Set(value As Boolean)
                Estilo.WrapText = value
            End Set
        End Property

        Public Sub InsertIndent(InsertAmount As Integer)
            Estilo.Indent = Math.Max(0, Estilo.Indent + InsertAmount)
        End Sub

        Public ReadOnly Property Font As Font
            Get
                Return New Excel.Font(Estilo.Font)
            End Get
        End Property

        Public ReadOnly Property Interior As Interior
            Get
                Return New Excel.Interior(Estilo.Fill)
            End Get
        End Property

        ''' <summary>xlEdgeLeft 7, xlEdgeTop 8, xlEdgeBottom 9, xlEdgeRight 10, xlInsideVertical 11, xlInsideHorizontal 12.</summary>
        Public ReadOnly Property Borders(Index As Integer) As Border
            Get
                Dim f As ExcelWorksheet = _folha.Folha
                Select Case Index
                    Case 7 : Return New Border(f.Cells(Linha1, Coluna1, Linha2, Coluna1).Style.Border.Left)
                    Case 8 : Return New Border(f.Cells(Linha1, Coluna1, Linha1, Coluna2).Style.Border.Top)
                    Case 9 : Return New Border(f.Cells(Linha2, Coluna1, Linha2, Coluna2).Style.Border.Bottom)
                    Case 10 : Return New Border(f.Cells(Linha1, Coluna2, Linha2, Coluna2).Style.Border.Right)
                    Case 11 : Return New Border(f.Cells(Linha1, Math.Min(Coluna1 + 1, Coluna2), Linha2, Coluna2).Style.Border.Left)
                    Case Else : Return New Border(f.Cells(Math.Min(Linha1 + 1, Linha2), Coluna1, Linha2, Coluna2).Style.Border.Top)
                End Select
            End Get
        End Property

        Public Sub Merge(Optional Across As Object = Nothing)
            ' Across is not read, so every call merges the whole block into one cell, where Excel
            ' with Across True merges each row separately.
            Celulas.Merge = True
        End Sub

        Public Property ColumnWidth As Double
            Get
                Return _folha.Folha.Column(Coluna1).Width
            End Get
            Set(value As Double)
                For c As Integer = Coluna1 To Coluna2
                    _folha.Folha.Column(c).Width = value
                Next
            End Set
        End Property

        Public Property RowHeight As Double
            Get
                Return _folha.Folha.Row(Linha1).Height
            End Get
            Set(value As Double)
                For l As Integer = Linha1 To Linha2
                    _folha.Folha.Row(l).Height = value
                Next
            End Set
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Excel.Range(_folha, 1, Coluna1, ExcelPackage.MaxRows, Coluna2)
            End Get
        End Property

        Public ReadOnly Property EntireRow As Range
            Get
                Return New Excel.Range(_folha, Linha1, 1, Linha2, ExcelPackage.MaxColumns)
            End Get
        End Property

        ''' <summary>Whole columns fit their widest text; rows, the tallest text of their cells (wrapped in the column's width).</summary>
        Public Sub AutoFit()
            If Linha1 = 1 AndAlso Linha2 = ExcelPackage.MaxRows Then
                For c As Integer = Coluna1 To Coluna2
                    _folha.Folha.Column(c).AutoFit()
                Next
                Return
            End If
            For l As Integer = Linha1 To Linha2
                Dim altura As Double = 15
                Dim linha As Integer = l
                For Each celula In _folha.Folha.Cells(l, 1, l, If(_folha.Folha.Dimension?.End.Column, 1)).Where(Function(c) c.Text <> "")
                    altura = Math.Max(altura, Paginas.AlturaTexto(_folha.Folha, celula))
                Next
                _folha.Folha.Row(l).Height = altura
            Next
        End Sub

        Public Sub [Select]()
            _folha.Activate()
            _folha.Application.Selection = Me
        End Sub

        Public Sub Copy(Optional Destination As Object = Nothing)
            ' The range is only recorded for Worksheet.Paste; Destination is not read. Excel,
            ' given a Destination, copies straight there.
            _folha.Application.Copiado = Me
        End Sub

        ''' <summary>Rows inserted at these rows, the rows below moving down.</summary>
        Public Sub Insert(Optional Shift As Object = Nothing, Optional CopyOrigin As Object = Nothing)
            ' Shift and CopyOrigin are not read, and whole rows are inserted even for a block a
            ' few columns wide. Excel shifts just the block's cells down or right.
            _folha.Folha.InsertRow(Linha1, Linha2 - Linha1 + 1)
        End Sub
    End Class

    Public Class Font
        Private ReadOnly _fonte As ExcelFont

        Friend Sub New(fonte As ExcelFont)
            _fonte = fonte
        End Sub

        Public Property Name As String
            Get
                Return _fonte.Name
            End Get
            Set(value As String)
                _fonte.Name = value
            End Set
        End Property

        Public Property Size As Single
            Get
                Return _fonte.Size
            End Get
            Set(value As Single)
                _fonte.Size = value
            End Set
        End Property

        Public Property Bold As Boolean
            Get
                Return _fonte.Bold
            End Get
            Set(value As Boolean)
                _fonte.Bold = value
            End Set
        End Property

        Public Property Italic As Boolean
            Get
                Return _fonte.Italic
            End Get
            Set(value As Boolean)
                _fonte.Italic = value
            End Set
        End Property

        ''' <summary>xlUnderlineStyleSingle 2, xlUnderlineStyleNone -4142.</summary>
        Public Property Underline As Integer
            Get
                Return If(_fonte.UnderLine, 2, -4142)
            End Get
            Set(value As Integer)
                _fonte.UnderLine = value > 0
            End Set
        End Property

        ''' <summary>The colour of Excel's palette (1 black, 2 white, 3 red ...).</summary>
        Public Property ColorIndex As Integer
            Get
                Return _fonte.Color.Indexed - 7
            End Get
            Set(value As Integer)
                ' Zero and negative values, which include Excel's automatic and none, leave the
                ' colour as it was, where Excel resets it. A palette index n is stored as EPPlus's
                ' indexed colour n + 7, so 1 becomes 8.
                If value > 0 Then _fonte.Color.Indexed = value + 7
            End Set
        End Property
    End Class

    Public Class Interior
        Private ReadOnly _fundo As ExcelFill

        Friend Sub New(fundo As ExcelFill)
            _fundo = fundo
        End Sub

        Public Property ColorIndex As Integer
            Get
                Return _fundo.BackgroundColor.Indexed - 7
            End Get
            Set(value As Integer)
                If value <= 0 Then
                    _fundo.PatternType = ExcelFillStyle.None
                    Return
                End If
                If _fundo.PatternType = ExcelFillStyle.None Then _fundo.PatternType = ExcelFillStyle.Solid
                _fundo.BackgroundColor.Indexed = value + 7
            End Set
        End Property

        ''' <summary>xlSolid 1, xlNone -4142, or one of Excel's shadings (drawn as a solid fill).</summary>
        Public Property Pattern As Integer
            Get
                Return If(_fundo.PatternType = ExcelFillStyle.None, -4142, 1)
            End Get
            Set(value As Integer)
                _fundo.PatternType = If(value = -4142, ExcelFillStyle.None, If(value = 1, ExcelFillStyle.Solid, ExcelFillStyle.Gray125))
            End Set
        End Property
    End Class

    Public Class Border
        Private ReadOnly _borda As ExcelBorderItem

        Friend Sub New(borda As ExcelBorderItem)
            _borda = borda
        End Sub

        Public Property ColorIndex As Integer
            Get
                Return _borda.Color.Indexed - 7
            End Get
            Set(value As Integer)
                ' As for the font, zero and negative indexes leave the border's colour unchanged
                ' here, where Excel resets it.
                If value > 0 Then _borda.Color.Indexed = value + 7
            End Set
        End Property

        ''' <summary>xlHairline 1, xlThin 2, xlMedium -4138, xlThick 4.</summary>
        Public Property Weight As Integer
            Get
                Return If(_borda.Style = ExcelBorderStyle.Medium, -4138, If(_borda.Style = ExcelBorderStyle.Thick, 4, If(_borda.Style = ExcelBorderStyle.Hair, 1, 2)))
            End Get
            Set(value As Integer)
                ' The weight is applied only to a border whose style is none, hair, thin, medium
                ' or thick. A dashed, dotted or double border keeps its style and ignores the
                ' weight, where Excel combines weight and line style.
                If _borda.Style = ExcelBorderStyle.None OrElse _borda.Style = ExcelBorderStyle.Hair OrElse _borda.Style = ExcelBorderStyle.Thin OrElse
                   _borda.Style = ExcelBorderStyle.Medium OrElse _borda.Style = ExcelBorderStyle.Thick Then
                    _borda.Style = If(value = 1, ExcelBorderStyle.Hair, If(value = -4138, ExcelBorderStyle.Medium, If(value = 4, ExcelBorderStyle.Thick, ExcelBorderStyle.Thin)))
                End If
            End Set
        End Property

        ''' <summary>xlContinuous 1, xlDash -4115, xlDot -4118, xlDouble -4119, xlLineStyleNone -4142.</summary>
        Public Property LineStyle As Integer
            Get
                ' Any drawn border reads as continuous, dashed and double ones included, where
                ' Excel reports the actual line style.
                Return If(_borda.Style = ExcelBorderStyle.None, -4142, 1)
            End Get
            Set(value As Integer)
                Select Case value
                    Case -4142 : _borda.Style = ExcelBorderStyle.None
                    Case -4115 : _borda.Style = ExcelBorderStyle.Dashed
                    Case -4118 : _borda.Style = ExcelBorderStyle.Dotted
                    Case -4119 : _borda.Style = ExcelBorderStyle.Double
                    Case Else : If _borda.Style = ExcelBorderStyle.None Then _borda.Style = ExcelBorderStyle.Thin
                End Select
            End Set
        End Property
    End Class

    Public Class PageBreaks
        Private ReadOnly _horizontais As Boolean

        Friend Sub New(horizontais As Boolean)
            _horizontais = horizontais
        End Sub

        ''' <summary>A page break before the row (or column) of the cell.</summary>
        Public Sub Add(Before As Object)
            Dim celula As Range = CType(Before, Range)
            Dim folha As ExcelWorksheet = celula.Celulas.Worksheet
            If _horizontais AndAlso celula.Linha1 > 1 Then folha.Row(celula.Linha1 - 1).PageBreak = True
            If Not _horizontais AndAlso celula.Coluna1 > 1 Then folha.Column(celula.Coluna1 - 1).PageBreak = True
        End Sub
    End Class

    ''' <summary>The sheet's page: margins in points, header and footer (Excel's codes), orientation, zoom, title rows.</summary>
    Public Class PageSetup
        Private ReadOnly _folha As Worksheet
        Private ReadOnly _config As ExcelPrinterSettings

        Friend Sub New(folha As Worksheet)
            _folha = folha
            _config = folha.Folha.PrinterSettings
        End Sub

        Private ReadOnly Property Cabecalho As ExcelHeaderFooterText
            Get
                Return _folha.Folha.HeaderFooter.OddHeader
            End Get
        End Property

        Private ReadOnly Property Rodape As ExcelHeaderFooterText
            Get
                Return _folha.Folha.HeaderFooter.OddFooter
            End Get
        End Property

        Public Property LeftHeader As String
            Get
                Return If(Cabecalho.LeftAlignedText, "")
            End Get
            Set(value As String)
                Cabecalho.LeftAlignedText = value
            End Set
        End Property

        Public Property CenterHeader As String
            Get
                Return If(Cabecalho.CenteredText, "")
            End Get
            Set(value As String)
                Cabecalho.CenteredText = value
            End Set
        End Property

        Public Property RightHeader As String
            Get
                Return If(Cabecalho.RightAlignedText, "")
            End Get
            Set(value As String)
                Cabecalho.RightAlignedText = value
            End Set
        End Property

        Public Property LeftFooter As String
            Get
                Return If(Rodape.LeftAlignedText, "")
            End Get
            Set(value As String)
                Rodape.LeftAlignedText = value
            End Set
        End Property

        Public Property CenterFooter As String
            Get
                Return If(Rodape.CenteredText, "")
            End Get
            Set(value As String)
                Rodape.CenteredText = value
            End Set
        End Property

        Public Property RightFooter As String
            Get
                Return If(Rodape.RightAlignedText, "")
            End Get
            Set(value As String)
                Rodape.RightAlignedText = value
            End Set
        End Property

        Public Property CenterHorizontally As Boolean
            Get
                Return _config.HorizontalCentered
            End Get
            Set(value As Boolean)
                _config.HorizontalCentered = value
            End Set
        End Property

        Public Property FirstPageNumber As Integer
            Get
                ' The value is kept only on this Worksheet object and never written to the
                ' package, so it is lost when the file is reopened; Excel saves it. When unset it
                ' reads 0 here, and xlAutomatic in Excel.
                Return _folha.PrimeiraPagina
            End Get
            Set(value As Integer)
                _folha.PrimeiraPagina = value
            End Set
        End Property

        Public Property LeftMargin As Double
            Get
                Return _config.LeftMargin * 72
            End Get
            Set(value As Double)
                _config.LeftMargin = CDec(value / 72)
            End Set
        End Property

        Public Property RightMargin As Double
            Get
                Return _config.RightMargin * 72
            End Get
            Set(value As Double)
                _config.RightMargin = CDec(value / 72)
            End Set
        End Property

        Public Property TopMargin As Double
            Get
                Return _config.TopMargin * 72
            End Get
            Set(value As Double)
                _config.TopMargin = CDec(value / 72)
            End Set
        End Property

        Public Property BottomMargin As Double
            Get
                Return _config.BottomMargin * 72
            End Get
            Set(value As Double)
                _config.BottomMargin = CDec(value / 72)
            End Set
        End Property

        Public Property HeaderMargin As Double
            Get
                Return _config.HeaderMargin * 72
            End Get
            Set(value As Double)
                _config.HeaderMargin = CDec(value / 72)
            End Set
        End Property

        Public Property FooterMargin As Double
            Get
                Return _config.FooterMargin * 72
            End Get
            Set(value As Double)
                _config.FooterMargin = CDec(value / 72)
            End Set
        End Property

        ''' <summary>xlPortrait 1, xlLandscape 2.</summary>
        Public Property Orientation As Integer
            Get
                Return If(Paginas.Paisagem(_folha.Folha), 2, 1)
            End Get
            Set(value As Integer)
                _config.Orientation = If(value = 2, eOrientation.Landscape, eOrientation.Portrait)
            End Set
        End Property

        ''' <summary>A percentage, or False: the FitToPages settings decide.</summary>
        Public Property Zoom As Object
            Get
                Return If(_config.FitToPage, CObj(False), _config.Scale)
            End Get
            Set(value As Object)
                _config.FitToPage = TypeOf value Is Boolean AndAlso Not CBool(value)
                If Not _config.FitToPage Then _config.Scale = CInt(value)
            End Set
        End Property

        Public Property FitToPagesTall As Object
            Get
                Return _config.FitToHeight
            End Get
            Set(value As Object)
                _config.FitToHeight = If(TypeOf value Is Boolean, 0, CInt(value))
            End Set
        End Property

        Public Property FitToPagesWide As Object
            Get
                Return _config.FitToWidth
            End Get
            Set(value As Object)
                _config.FitToWidth = If(TypeOf value Is Boolean, 0, CInt(value))
            End Set
        End Property

        ''' <summary>"$3:$5": the rows printed at the top of every page.</summary>
        Public Property PrintTitleRows As String
            Get
                Return If(_config.RepeatRows?.Address, "")
            End Get
            Set(value As String)
                _config.RepeatRows = New ExcelAddress(value)
            End Set
        End Property

        Public ReadOnly Property Pages As Object
            Get
                Return New With {.Count = Paginas.Desenha(_folha, "").Count}
            End Get
        End Property
    End Class

    ''' <summary>The pages of a sheet as Excel prints them, drawn at 100 dots an inch on A4 (in points: fonts are sized in the
    ''' drawing's units, which libgdiplus places rightly where GraphicsUnit.Point does not).</summary>
    Friend NotInheritable Class Paginas
        Private Const PONTOS As Single = 100 / 72.0F

        ''' <summary>A column's width in points (EPPlus keeps it in characters of 7 pixels, plus 5 of margin).</summary>
        Private Shared Function Largura(folha As ExcelWorksheet, coluna As Integer) As Single
            Dim c As ExcelColumn = folha.Column(coluna)
            Return If(c.Hidden, 0, CSng(Math.Truncate(c.Width * 7 + 5) * 0.75))
        End Function

        ''' <summary>A sheet whose page sets no orientation (EPPlus then fails to read it) is in portrait.</summary>
        Friend Shared Function Paisagem(folha As ExcelWorksheet) As Boolean
            Try
                Return folha.PrinterSettings.Orientation = eOrientation.Landscape
            Catch ex As ArgumentException
                Return False
            End Try
        End Function

        ''' <summary>
        ''' A row's height in points: its own, else (a row that holds cells) its tallest font's, as Excel sizes it (a cell
        ''' that a merge covers, not the merge's first, shows nothing and does not count).
        ''' </summary>
        Private Shared Function Altura(folha As ExcelWorksheet, linha As Integer) As Single
            If folha.Row(linha).Hidden Then Return 0
            Dim celulas = folha.Cells(linha, 1, linha, folha.Dimension.End.Column).Where(Function(c) folha.MergedCells(linha, c.Start.Column) Is Nothing OrElse
                                                                                          New ExcelAddress(folha.MergedCells(linha, c.Start.Column)).Start.Address = c.Address).ToList()
            If folha.Row(linha).CustomHeight OrElse celulas.Count = 0 Then Return CSng(folha.Row(linha).Height)
            Return celulas.Max(Function(c) AlturaFonte(c))
        End Function

        Private Shared ReadOnly AlturasFonte As New Dictionary(Of String, Single)

        ''' <summary>
        ''' The height in points of a row for a cell's font: the font's ascent and descent, each in whole pixels at the
        ''' font's size on a 96-dpi screen, and a pixel above and below (with the fonts' own metrics, as Excel: Calibri 11
        ''' 15 pt, Arial 10 12,75 pt).
        ''' </summary>
        Private Shared Function AlturaFonte(celula As ExcelRangeBase) As Single
            Dim f As ExcelFont = celula.Style.Font, chave As String = f.Name & "|" & f.Size & "|" & f.Bold & "|" & f.Italic, altura As Single
            If Not AlturasFonte.TryGetValue(chave, altura) Then
                Using letra As System.Drawing.Font = Fonte(celula)
                    Dim familia As FontFamily = letra.FontFamily, pixels As Double = Math.Round(letra.Size * 96 / 72), em As Integer = familia.GetEmHeight(letra.Style)
                    altura = CSng((Math.Round(familia.GetCellAscent(letra.Style) * pixels / em) + Math.Round(familia.GetCellDescent(letra.Style) * pixels / em) + 2) * 0.75)
                End Using
                AlturasFonte(chave) = altura
            End If
            Return altura
        End Function

        Private Shared Function Cor(c As ExcelColor, padrao As Color) As Color
            If String.IsNullOrEmpty(c.Rgb) AndAlso c.Indexed <= 0 Then Return padrao
            Dim rgb As String = c.LookupColor()
            If String.IsNullOrEmpty(rgb) Then Return padrao
            Return ColorTranslator.FromHtml("#" & rgb.TrimStart("#"c).Substring(2))
        End Function

        Private Shared Function Fonte(c As ExcelRangeBase) As System.Drawing.Font
            Dim f As ExcelFont = c.Style.Font
            Dim estilo As FontStyle = If(f.Bold, FontStyle.Bold, 0) Or If(f.Italic, FontStyle.Italic, 0) Or If(f.UnderLine, FontStyle.Underline, 0)
            Return New System.Drawing.Font(If(String.IsNullOrEmpty(f.Name), "Arial", f.Name), If(f.Size > 0, f.Size, 11), estilo, GraphicsUnit.Pixel)
        End Function

        Private Shared ReadOnly Rascunho As ExcelRange = New ExcelPackage().Workbook.Worksheets.Add("Texto").Cells(1, 1)

        ''' <summary>
        ''' A cell's text as Excel shows it: EPPlus formats the value with the format's codes D, M, Y, H and S in lower case
        ''' (Excel reads them in any case, EPPlus takes upper-case ones literally: "DD/MM/YYYY" gave "DD/03/YYYY"), on a
        ''' cell of its own (EPPlus keeps one format of those that differ only in case).
        ''' </summary>
        Private Shared Function Texto(celula As ExcelRangeBase) As String
            Dim formato As String = Regex.Replace(celula.Style.Numberformat.Format, """[^""]*""|\\.|\[[^\]]*\]|[_*].|AM/PM|A/P|[DMYHS]", Function(m) If(m.Length = 1, m.Value.ToLowerInvariant(), m.Value))
            If formato = celula.Style.Numberformat.Format Then Return celula.Text
            Rascunho.Value = celula.Value
            Rascunho.Style.Numberformat.Format = formato
            Return Rascunho.Text
        End Function

        ''' <summary>The height in points that a cell's text takes in its column's width.</summary>
        Friend Shared Function AlturaTexto(folha As ExcelWorksheet, celula As ExcelRangeBase) As Double
            Using bmp As New Bitmap(1, 1), g As Graphics = Graphics.FromImage(bmp), f As System.Drawing.Font = Fonte(celula)
                Dim espaco As Single = If(celula.Style.WrapText, Largura(folha, celula.Start.Column), 10000)
                Return g.MeasureString(Texto(celula), f, CInt(espaco)).Height + 2
            End Using
        End Function

        ''' <summary>Excel's header and footer codes: &amp;P and &amp;N (with +n), &amp;D, &amp;T, &amp;F, &amp;A; font and section codes dropped.</summary>
        Private Shared Function Codigos(texto As String, pagina As Integer, total As Integer, arquivo As String, folha As String) As String
            If String.IsNullOrEmpty(texto) Then Return ""
            texto = Regex.Replace(texto, "&([PN])(\+(\d+))?", Function(m) CStr(If(m.Groups(1).Value = "P", pagina, total) + If(m.Groups(3).Success, CInt(m.Groups(3).Value), 0)))
            texto = Regex.Replace(texto, "&""[^""]*""|&\d+|&[BIUGSXYEKHLCR]", "")
            ' &D always gives day/month/year and &T hours and minutes, where Excel uses the
            ' system's date and time formats.
            Return texto.Replace("&D", Now.ToString("dd/MM/yyyy")).Replace("&T", Now.ToString("HH:mm")).Replace("&F", arquivo).Replace("&A", folha).Replace("&&", "&").Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
        End Function

        ''' <summary>The pages; each one's Tag keeps the texts drawn on it (TextoDaPagina).</summary>
        Friend Shared Function Desenha(planilha As Worksheet, arquivo As String) As List(Of Bitmap)
            Dim folha As ExcelWorksheet = planilha.Folha
            Dim resultado As New List(Of Bitmap)
            If folha.Dimension Is Nothing Then Return resultado
            Dim config As ExcelPrinterSettings = folha.PrinterSettings
            Dim paisagem As Boolean = Paginas.Paisagem(folha)
            ' The page is always A4 in points (595 by 842, turned for landscape). The paper size
            ' named in the sheet's page settings is not read, where Excel prints on that paper.
            Dim pagina As New SizeF(If(paisagem, 842, 595), If(paisagem, 595, 842))
            ' A sheet that sets no margins (EPPlus reads 0) prints with Excel's own: 0.7" each side, 0.75" top and bottom, 0.3" for header and footer.
            Dim padrao As Boolean = folha.WorksheetXml.GetElementsByTagName("pageMargins", folha.WorksheetXml.DocumentElement.NamespaceURI).Count = 0
            Dim margem = Function(valor As Decimal, excel As Single) If(padrao, excel, CSng(valor)) * 72
            Dim area As New RectangleF(margem(config.LeftMargin, 0.7), margem(config.TopMargin, 0.75),
                                       pagina.Width - margem(config.LeftMargin, 0.7) - margem(config.RightMargin, 0.7), pagina.Height - margem(config.TopMargin, 0.75) - margem(config.BottomMargin, 0.75))
            Dim ultimaLinha As Integer = folha.Dimension.End.Row, ultimaColuna As Integer = folha.Dimension.End.Column
            Dim total As Single = Enumerable.Range(1, ultimaColuna).Sum(Function(c) Largura(folha, c))
            ' FitToHeight is not read here, and any FitToWidth above 0 fits the columns to one
            ' page across. With default margins the area is 494.2 points wide, so 900 points of
            ' columns give escala about 0.55 even when FitToWidth is 2. Excel would print them at
            ' full size on two pages across.
            Dim escala As Single = If(config.FitToPage, If(config.FitToWidth > 0, Math.Min(1, area.Width / total), 1), If(config.Scale > 0, config.Scale / 100.0F, 1))

            ' Bands of columns and of rows that fit a page, cut also where the sheet breaks its pages.
            Dim faixas = Function(ultimo As Integer, medida As Func(Of Integer, Single), espaco As Func(Of Integer, Single), quebra As Func(Of Integer, Boolean))
                             Dim lista As New List(Of List(Of Integer)) From {New List(Of Integer)}
                             Dim usado As Single = 0
                             For i As Integer = 1 To ultimo
                                 If lista.Last().Count > 0 AndAlso (usado + medida(i) * escala > espaco(lista.Last()(0)) OrElse quebra(i - 1)) Then
                                     lista.Add(New List(Of Integer))
                                     usado = 0
                                 End If
                                 lista.Last().Add(i)
                                 usado += medida(i) * escala
                             Next
                             Return lista
                         End Function
            Dim titulo As New List(Of Integer)
            If config.RepeatRows IsNot Nothing Then titulo.AddRange(Enumerable.Range(config.RepeatRows.Start.Row, config.RepeatRows.End.Row - config.RepeatRows.Start.Row + 1))
            Dim alturaTitulo As Single = titulo.Sum(Function(l) Altura(folha, l)) * escala
            Dim colunas = faixas(ultimaColuna, Function(c) Largura(folha, c), Function(c) area.Width, Function(c) c > 0 AndAlso folha.Column(c).PageBreak)
            ' A band that starts within the title rows prints them as its own (no title added): the whole height is its.
            Dim linhas = faixas(ultimaLinha, Function(l) Altura(folha, l), Function(l) area.Height - If(l > titulo.DefaultIfEmpty(0).Max(), alturaTitulo, 0), Function(l) l > 0 AndAlso folha.Row(l).PageBreak)
            Dim mescladas As New Dictionary(Of Integer, ExcelAddress)
            For Each endereco In folha.MergedCells.Where(Function(m) m IsNot Nothing)
                Dim e As New ExcelAddress(endereco)
                For l As Integer = e.Start.Row To e.End.Row
                    For c As Integer = e.Start.Column To e.End.Column
                        mescladas(l * 20000 + c) = e
                    Next
                Next
            Next

            Dim quantas As Integer = colunas.Count * linhas.Count
            Dim numero As Integer = If(planilha.PrimeiraPagina > 0, planilha.PrimeiraPagina, 1)
            For Each faixaColunas In colunas
                For Each faixaLinhas In linhas
                    Dim bmp As New Bitmap(CInt(pagina.Width * PONTOS), CInt(pagina.Height * PONTOS))
                    Dim textos As New List(Of TextoDaPagina)
                    bmp.Tag = textos
                    bmp.SetResolution(100, 100)
                    Using g As Graphics = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        g.ScaleTransform(PONTOS, PONTOS)
                        Dim cabecalho As ExcelHeaderFooter = folha.HeaderFooter
                        Using f As New System.Drawing.Font("Arial", 9, GraphicsUnit.Pixel)
                            ' Only the odd-page header and footer are drawn. First-page or
                            ' even-page texts that the sheet sets are not used, where Excel prints
                            ' them on those pages.
                            For Each parte In {New With {.Texto = cabecalho.OddHeader, .Topo = True}, New With {.Texto = cabecalho.OddFooter, .Topo = False}}
                                Dim faixa As New RectangleF(area.Left, If(parte.Topo, margem(config.HeaderMargin, 0.3), 0), area.Width, If(parte.Topo, area.Top, pagina.Height - margem(config.FooterMargin, 0.3)))
                                For Each lado In {New With {.Texto = parte.Texto.LeftAlignedText, .Alinha = StringAlignment.Near},
                                                  New With {.Texto = parte.Texto.CenteredText, .Alinha = StringAlignment.Center},
                                                  New With {.Texto = parte.Texto.RightAlignedText, .Alinha = StringAlignment.Far}}
                                    Using formato As New StringFormat With {.Alignment = lado.Alinha, .LineAlignment = If(parte.Topo, StringAlignment.Near, StringAlignment.Far)}
                                        Escreve(g, Codigos(lado.Texto, numero, quantas + If(planilha.PrimeiraPagina > 0, planilha.PrimeiraPagina - 1, 0), arquivo, folha.Name), f, Brushes.Black, faixa, formato, textos)
                                    End Using
                                Next
                            Next
                        End Using

                        Dim larguraFaixa As Single = faixaColunas.Sum(Function(c) Largura(folha, c)) * escala
                        g.TranslateTransform(area.Left + If(config.HorizontalCentered, (area.Width - larguraFaixa) / 2, 0), area.Top)
                        g.ScaleTransform(escala, escala)
                        Dim y As Single = 0
                        Dim linhasPagina As List(Of Integer) = If(faixaLinhas(0) > titulo.DefaultIfEmpty(0).Max(), titulo.Concat(faixaLinhas).ToList(), faixaLinhas)
                        For Each l In linhasPagina
                            Dim x As Single = 0
                            For Each c In faixaColunas
                                Dim mesclada As ExcelAddress = Nothing
                                mescladas.TryGetValue(l * 20000 + c, mesclada)
                                If mesclada Is Nothing OrElse (mesclada.Start.Row = l AndAlso mesclada.Start.Column = c) Then
                                    Dim celula As ExcelRange = folha.Cells(l, c)
                                    Dim caixa As New RectangleF(x, y, Largura(folha, c), Altura(folha, l))
                                    If mesclada IsNot Nothing Then
                                        caixa.Width = Enumerable.Range(c, mesclada.End.Column - c + 1).Where(Function(i) faixaColunas.Contains(i)).Sum(Function(i) Largura(folha, i))
                                        caixa.Height = Enumerable.Range(l, mesclada.End.Row - l + 1).Sum(Function(i) Altura(folha, i))
                                    End If
                                    DesenhaCelula(g, folha, celula, caixa, faixaColunas, mesclada IsNot Nothing, textos)
                                End If
                                x += Largura(folha, c)
                            Next
                            y += Altura(folha, l)
                        Next
                    End Using
                    resultado.Add(bmp)
                    numero += 1
                Next
            Next
            Return resultado
        End Function

        ''' <summary>A cell: its fill, borders and text (text that does not wrap runs on over the empty cells to its right).</summary>
        Private Shared Sub DesenhaCelula(g As Graphics, folha As ExcelWorksheet, celula As ExcelRange, caixa As RectangleF, colunas As List(Of Integer), mesclada As Boolean, textos As List(Of TextoDaPagina))
            Dim estilo As ExcelStyle = celula.Style
            If estilo.Fill.PatternType <> ExcelFillStyle.None Then
                Using pincel As New SolidBrush(Cor(estilo.Fill.BackgroundColor, Color.Silver))
                    g.FillRectangle(pincel, caixa)
                End Using
            End If
            For Each borda In {New With {.Item = estilo.Border.Left, .De = New PointF(caixa.Left, caixa.Top), .Ate = New PointF(caixa.Left, caixa.Bottom)},
                               New With {.Item = estilo.Border.Top, .De = New PointF(caixa.Left, caixa.Top), .Ate = New PointF(caixa.Right, caixa.Top)},
                               New With {.Item = estilo.Border.Right, .De = New PointF(caixa.Right, caixa.Top), .Ate = New PointF(caixa.Right, caixa.Bottom)},
                               New With {.Item = estilo.Border.Bottom, .De = New PointF(caixa.Left, caixa.Bottom), .Ate = New PointF(caixa.Right, caixa.Bottom)}}
                If borda.Item.Style <> ExcelBorderStyle.None Then
                    Dim espessura As Single = If(borda.Item.Style = ExcelBorderStyle.Thick, 2.25F, If(borda.Item.Style = ExcelBorderStyle.Medium OrElse borda.Item.Style = ExcelBorderStyle.Double, 1.5F, 0.5F))
                    Using caneta As New Pen(Cor(borda.Item.Color, Color.Black), espessura)
                        If borda.Item.Style = ExcelBorderStyle.Dashed Then caneta.DashStyle = System.Drawing.Drawing2D.DashStyle.Dash
                        If borda.Item.Style = ExcelBorderStyle.Dotted Then caneta.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                        g.DrawLine(caneta, borda.De, borda.Ate)
                    End Using
                End If
            Next
            Dim texto As String = Paginas.Texto(celula)
            If texto = "" Then Return
            Dim numero As Boolean = TypeOf celula.Value Is Double OrElse TypeOf celula.Value Is Decimal OrElse TypeOf celula.Value Is Integer OrElse TypeOf celula.Value Is Date
            Dim horizontal As StringAlignment = If(estilo.HorizontalAlignment = ExcelHorizontalAlignment.Center OrElse estilo.HorizontalAlignment = ExcelHorizontalAlignment.CenterContinuous, StringAlignment.Center,
                                                If(estilo.HorizontalAlignment = ExcelHorizontalAlignment.Right OrElse (estilo.HorizontalAlignment = ExcelHorizontalAlignment.General AndAlso numero), StringAlignment.Far, StringAlignment.Near))
            If Not estilo.WrapText AndAlso Not mesclada AndAlso horizontal = StringAlignment.Near Then
                Dim proxima As Integer = colunas.IndexOf(celula.Start.Column) + 1
                Do While proxima < colunas.Count AndAlso folha.Cells(celula.Start.Row, colunas(proxima)).Value Is Nothing
                    caixa.Width += Largura(folha, colunas(proxima))
                    proxima += 1
                Loop
            End If
            caixa.X += estilo.Indent * 7.5F + 1
            caixa.Width -= estilo.Indent * 7.5F + 2
            Using f As System.Drawing.Font = Fonte(celula), pincel As New SolidBrush(Cor(estilo.Font.Color, Color.Black)),
                  formato As New StringFormat With {.Alignment = horizontal, .Trimming = StringTrimming.None,
                                                    .LineAlignment = If(estilo.VerticalAlignment = ExcelVerticalAlignment.Top, StringAlignment.Near,
                                                                        If(estilo.VerticalAlignment = ExcelVerticalAlignment.Center, StringAlignment.Center, StringAlignment.Far))}
                If Not estilo.WrapText Then formato.FormatFlags = StringFormatFlags.NoWrap
                Escreve(g, texto, f, pincel, caixa, formato, textos)
            End Using
        End Sub

        ''' <summary>A text drawn on a page: where its first line starts (points from the page's top left) and its size.</summary>
        Friend Class TextoDaPagina
            Public Texto As String
            Public X, Y, Tamanho As Single
        End Class

        ''' <summary>DrawString, keeping the text with where it stands on the page.</summary>
        Private Shared Sub Escreve(g As Graphics, texto As String, f As System.Drawing.Font, pincel As Brush, caixa As RectangleF, formato As StringFormat, textos As List(Of TextoDaPagina))
            If texto = "" Then Return
            g.DrawString(texto, f, pincel, caixa, formato)
            Dim medida As SizeF = g.MeasureString(texto, f, caixa.Size, formato)
            Dim inicio As PointF() = {New PointF(caixa.X + (caixa.Width - medida.Width) * CInt(formato.Alignment) / 2, caixa.Y + (caixa.Height - medida.Height) * CInt(formato.LineAlignment) / 2)}
            Using m As Drawing2D.Matrix = g.Transform
                m.TransformPoints(inicio)
                textos.Add(New TextoDaPagina With {.Texto = texto, .X = inicio(0).X / PONTOS, .Y = inicio(0).Y / PONTOS, .Tamanho = f.Size * m.Elements(0) / PONTOS})
            End Using
        End Sub

        ''' <summary>
        ''' The pages as a PDF file: each page is its picture (RGB, Flate), with the texts drawn on it laid over it unseen
        ''' (rendering mode 3; Helvetica, WinAnsi) where they stand, so that a PDF reader finds and copies them.
        ''' </summary>
        Friend Shared Sub EscrevePdf(paginas As List(Of Bitmap), arquivo As String)
            Dim ansi As System.Text.Encoding = System.Text.Encoding.GetEncoding(1252)
            Dim numero = Function(v As Single) v.ToString("0.##", Globalization.CultureInfo.InvariantCulture)
            Dim fluxo = Function(dicionario As String, dados As Byte()) ansi.GetBytes("<< " & dicionario & " /Length " & dados.Length & " >>" & vbLf & "stream" & vbLf).Concat(dados).Concat(ansi.GetBytes(vbLf & "endstream")).ToArray()
            Dim objetos As New List(Of Byte()) From {ansi.GetBytes("<< /Type /Catalog /Pages 2 0 R >>"), Nothing, ansi.GetBytes("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>")}
            Dim folhas As New List(Of String)
            For Each pagina In paginas
                Dim largura As Single = CSng(Math.Round(pagina.Width / PONTOS)), altura As Single = CSng(Math.Round(pagina.Height / PONTOS))
                Dim rgb(pagina.Width * pagina.Height * 3 - 1) As Byte
                Dim dados As Imaging.BitmapData = pagina.LockBits(New Rectangle(Point.Empty, pagina.Size), Imaging.ImageLockMode.ReadOnly, Imaging.PixelFormat.Format24bppRgb)
                For y As Integer = 0 To pagina.Height - 1
                    System.Runtime.InteropServices.Marshal.Copy(dados.Scan0 + y * dados.Stride, rgb, y * pagina.Width * 3, pagina.Width * 3)
                Next
                pagina.UnlockBits(dados)
                For i As Integer = 0 To rgb.Length - 1 Step 3
                    Dim azul As Byte = rgb(i)
                    rgb(i) = rgb(i + 2)
                    rgb(i + 2) = azul
                Next
                objetos.Add(fluxo($"/Type /XObject /Subtype /Image /Width {pagina.Width} /Height {pagina.Height} /ColorSpace /DeviceRGB /BitsPerComponent 8 /Filter /FlateDecode",
                                  Ionic.Zlib.ZlibStream.CompressBuffer(rgb)))
                Dim conteudo As New System.Text.StringBuilder($"q {numero(largura)} 0 0 {numero(altura)} 0 0 cm /Im Do Q BT 3 Tr")
                For Each t As TextoDaPagina In CType(pagina.Tag, List(Of TextoDaPagina))
                    Dim linhas As String() = t.Texto.Split(CChar(vbLf))
                    For l As Integer = 0 To linhas.Length - 1
                        conteudo.Append($" /F1 {numero(t.Tamanho)} Tf 1 0 0 1 {numero(t.X)} {numero(altura - t.Y - t.Tamanho * (0.9F + 1.15F * l))} Tm (")
                        conteudo.Append(linhas(l).Replace("\", "\\").Replace("(", "\(").Replace(")", "\)").Replace(vbCr, "")).Append(") Tj")
                    Next
                Next
                objetos.Add(fluxo("", ansi.GetBytes(conteudo.Append(" ET").ToString())))
                objetos.Add(ansi.GetBytes($"<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {numero(largura)} {numero(altura)}] /Resources << /Font << /F1 3 0 R >> " &
                                          $"/XObject << /Im {objetos.Count - 1} 0 R >> >> /Contents {objetos.Count} 0 R >>"))
                folhas.Add(objetos.Count & " 0 R")
            Next
            objetos(1) = ansi.GetBytes($"<< /Type /Pages /Kids [{String.Join(" ", folhas)}] /Count {folhas.Count} >>")
            Using saida As New FileStream(arquivo, FileMode.Create)
                Dim escreve = Sub(texto As String) saida.Write(ansi.GetBytes(texto), 0, ansi.GetByteCount(texto))
                escreve("%PDF-1.4" & vbLf)
                Dim posicoes As New List(Of Long)
                For i As Integer = 0 To objetos.Count - 1
                    posicoes.Add(saida.Position)
                    escreve((i + 1) & " 0 obj" & vbLf)
                    saida.Write(objetos(i), 0, objetos(i).Length)
                    escreve(vbLf & "endobj" & vbLf)
                Next
                Dim xref As Long = saida.Position
                escreve("xref" & vbLf & "0 " & (objetos.Count + 1) & vbLf & "0000000000 65535 f " & vbLf & String.Concat(posicoes.Select(Function(p) p.ToString("0000000000") & " 00000 n " & vbLf)))
                escreve("trailer" & vbLf & "<< /Size " & (objetos.Count + 1) & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            End Using
        End Sub
    End Class

    ''' <summary>Excel's print preview (and the Word stand-in's window): the pages, one at a time, with Imprimir (prints them and closes) and Fechar.</summary>
    Friend Class Visualizacao
        Inherits Form
        Private ReadOnly _paginas As List(Of Bitmap)
        Private ReadOnly _imagem As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom, .BackColor = Color.Gray}
        Private _atual As Integer

        Public Sub New(paginas As List(Of Bitmap), arquivo As String, imprime As Action)
            _paginas = paginas
            Text = "Visualizar impressão - " & arquivo
            Size = New Size(620, 820)
            StartPosition = FormStartPosition.CenterScreen
            Dim barra As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
            Dim botao = Function(texto As String, acao As Action)
                            Dim b As New Button With {.Text = texto, .AutoSize = True}
                            AddHandler b.Click, Sub() acao()
                            barra.Controls.Add(b)
                            Return b
                        End Function
            Dim imprimir As Button = botao("&Imprimir", Sub()
                                                            imprime()
                                                            Close()
                                                        End Sub)
            imprimir.Enabled = _paginas.Count > 0
            botao("&Anterior", Sub() Mostra(_atual - 1))
            botao("&Próxima", Sub() Mostra(_atual + 1))
            botao("&Fechar", AddressOf Close)
            Controls.Add(_imagem)
            Controls.Add(barra)
            Mostra(0)
        End Sub

        Private Sub Mostra(pagina As Integer)
            If pagina < 0 OrElse pagina >= _paginas.Count Then Return
            _atual = pagina
            _imagem.Image = _paginas(pagina)
        End Sub
    End Class

End Namespace
