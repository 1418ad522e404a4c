' VB6's Printer object and Printers collection over System.Drawing.Printing: the pages are drawn with the VB6
' graphics methods, kept until EndDoc, then sent to the printer (through the platform's print system).
Imports System.Drawing
Imports System.Drawing.Printing

''' <summary>
''' Stands in for VB6's Printer object. Graphics calls go to the private PageCanvas, which records
''' each drawing step as an action on the current page instead of drawing it. EndDoc later replays
''' those actions onto a printer page or a PNG bitmap.
''' </summary>
<VB6Object("VB.Printer")>
Public Class VB6Printer
    Implements IVB6GraphicsSupport

    ''' <summary>
    ''' Holds the printer name and page, copy, duplex and resolution choices. EndDoc hands a clone
    ''' of it to the print document.
    ''' </summary>
    Private ReadOnly _settings As New PrinterSettings()
    ''' <summary>
    ''' Keeps CurrentX/Y, colours, draw and scale state for every graphics method, and routes what
    ''' it draws into _pages through Record.
    ''' </summary>
    Private ReadOnly _canvas As PageCanvas
    ''' <summary>
    ''' One inner list per page, each holding the drawing actions to replay in order. It stays empty
    ''' until the first drawing or NewPage.
    ''' </summary>
    Private _pages As New List(Of List(Of Action(Of Graphics)))()
    ''' <summary>
    ''' PageCanvas reads and writes this same field through its Font override, so the printer's font
    ''' properties and the canvas always agree.
    ''' </summary>
    Private _font As Font = New Font("Arial", 10)
    ''' <summary>Where the print system lists no printer (Mono without CUPS printers) and the setting VB6_PRINT_FOLDER
    ''' names a folder, the one printer there is: it prints each page to a PNG file in that folder, its Port (an A4
    ''' page at 100 dots an inch). Without the setting there is no printer, as on such a machine.</summary>
    Friend Const FilePrinterName As String = "Print to PNG"
    ''' <summary>
    ''' File mode applies only while no printer name is set and FilePrinterFolder returns a folder,
    ''' which in turn needs zero installed printers and VB6_PRINT_FOLDER set.
    ''' </summary>
    Private ReadOnly Property PrintsToFile As Boolean
        Get
            Return _settings.PrinterName = "" AndAlso FilePrinterFolder() <> ""
        End Get
    End Property
    ''' <summary>
    ''' Orientation is kept apart from _settings because the Orientation getter reads this flag
    ''' instead of the page settings in file mode.
    ''' </summary>
    Private _landscape As Boolean

    Public Sub New()
        ' The canvas gets a back reference so that its font, page size, recording and Clear all
        ' act on this printer.
        _canvas = New PageCanvas(Me)
    End Sub

    Friend Shared Function FilePrinterFolder() As String
        ' Any installed printer disables the file printer. An unset variable also yields "", which
        ' the callers treat as "no file printer".
        If PrinterSettings.InstalledPrinters.Count > 0 Then Return ""
        Return If(Environment.GetEnvironmentVariable("VB6_PRINT_FOLDER"), "")
    End Function

    Friend Sub New(printerName As String)
        Me.New()
        ' In file mode the given name (FilePrinterName from VB6Printers) is not stored, so
        ' PrinterName stays as it was and PrintsToFile keeps holding.
        If Not PrintsToFile Then _settings.PrinterName = printerName
    End Sub

    ''' <summary>The printer that the program prints on from now on.</summary>
    Public Sub SetPrinterByName(printerName As String)
        ' As in the constructor, a name given in file mode is ignored, so the program keeps
        ' printing to PNG files.
        If Not PrintsToFile Then _settings.PrinterName = printerName
    End Sub

#Region "Device"

    Public ReadOnly Property DeviceName As String
        Get
            ' In file mode this reports the fixed file printer name rather than the settings'
            ' printer name.
            Return If(PrintsToFile, FilePrinterName, _settings.PrinterName)
        End Get
    End Property

    Public ReadOnly Property DriverName As String
        Get
            Return "winspool"
        End Get
    End Property

    Public ReadOnly Property Port As String
        Get
            ' In file mode the port is the output folder. EndDoc writes the PNG files there.
            Return If(PrintsToFile, FilePrinterFolder(), _settings.PrinterName)
        End Get
    End Property

    Public ReadOnly Property hDC As Integer
        Get
            ' No device context is exposed, so code that draws through hDC gets 0.
            Return 0
        End Get
    End Property

    Public Property Copies As Short
        Get
            Return _settings.Copies
        End Get
        Set(value As Short)
            _settings.Copies = value
        End Set
    End Property

    Public Property Orientation As Short
        Get
            ' Uses VB6 numbering: 2 for landscape, 1 for portrait.
            Return If(If(PrintsToFile, _landscape, _settings.DefaultPageSettings.Landscape), 2S, 1S)
        End Get
        Set(value As Short)
            ' Both stores are written so the getter gives the same answer whether or not the
            ' program prints to files.
            _landscape = (value = 2)
            _settings.DefaultPageSettings.Landscape = (value = 2)
        End Set
    End Property

    Public Property Duplex As Short
        Get
            ' Duplex.Default is reported as 1 (simplex). Other values pass through as their enum
            ' number, for example Duplex.Vertical gives 2.
            Return CShort(If(_settings.Duplex = Printing.Duplex.Default, 1, _settings.Duplex))
        End Get
        Set(value As Short)
            _settings.Duplex = CType(value, Printing.Duplex)
        End Set
    End Property

    Public Property ColorMode As Short
        Get
            ' Uses VB6 numbering: 2 for colour, 1 for monochrome.
            Return If(_settings.DefaultPageSettings.Color, 2S, 1S)
        End Get
        Set(value As Short)
            _settings.DefaultPageSettings.Color = (value = 2)
        End Set
    End Property

    Public Property PaperSize As Short
        Get
            Return CShort(_settings.DefaultPageSettings.PaperSize.RawKind)
        End Get
        Set(value As Short)
            ' Picks the printer's paper whose RawKind equals the VB6 number. With no match the
            ' paper is left unchanged, and with several matches the last one wins.
            For Each size As PaperSize In _settings.PaperSizes
                If size.RawKind = value Then _settings.DefaultPageSettings.PaperSize = size
            Next
        End Set
    End Property

    Public Property PaperBin As Short
        Get
            Return CShort(_settings.DefaultPageSettings.PaperSource.RawKind)
        End Get
        Set(value As Short)
            ' Same matching as PaperSize, but against the printer's paper sources.
            For Each source As PaperSource In _settings.PaperSources
                If source.RawKind = value Then _settings.DefaultPageSettings.PaperSource = source
            Next
        End Set
    End Property

    Public Property PrintQuality As Short
        Get
            ' In file mode this reports 100 to match the 100 dpi PNG pages.
            Return CShort(If(PrintsToFile, 100, _settings.DefaultPageSettings.PrinterResolution.X))
        End Get
        Set(value As Short)
            For Each res As PrinterResolution In _settings.PrinterResolutions
                ' A positive value matches a resolution's dots per inch. A negative one matches
                ' PrinterResolutionKind, for example -4 selects the High resolution.
                If res.X = value OrElse CInt(res.Kind) = value Then _settings.DefaultPageSettings.PrinterResolution = res
            Next
        End Set
    End Property

    Public Property TrackDefault As Boolean
    Public Property RightToLeft As Boolean
    Public Property Zoom As Integer

    ''' <summary>The printable area of a page in hundredths of an inch (A4 when there is no printer to ask).</summary>
    Friend ReadOnly Property PageArea As SizeF
        Get
            Try
                ' 827 by 1169 hundredths of an inch is an A4 page (8.27 by 11.69 inches).
                Dim area As RectangleF = If(PrintsToFile, New RectangleF(0, 0, 827, 1169), _settings.DefaultPageSettings.PrintableArea)
                ' In landscape the width and height are swapped, so a portrait 827 x 1169 area
                ' becomes 1169 x 827.
                If Orientation = 2 Then Return New SizeF(area.Height, area.Width)
                Return area.Size
            Catch ex As InvalidPrinterException
                ' Without a usable printer the area falls back to A4 portrait, even when landscape
                ' is set.
                Return New SizeF(827, 1169)
            End Try
        End Get
    End Property

    ''' <summary>Width of the page in twips; setting it (or Height) picks a custom paper of that size.</summary>
    Public Property Width As Single
        Get
            ' One hundredth of an inch is 14.4 twips (1440 twips per inch), so an A4 width of 827
            ' gives 11908.8 twips.
            Return PageArea.Width * 14.4F
        End Get
        Set(value As Single)
            ' Keeps the current height and sets only the width.
            SetPaperSize(value, Height)
        End Set
    End Property

    Public Property Height As Single
        Get
            Return PageArea.Height * 14.4F
        End Get
        Set(value As Single)
            SetPaperSize(Width, value)
        End Set
    End Property

    Private Sub SetPaperSize(widthTwips As Single, heightTwips As Single)
        ' PaperSize takes portrait dimensions in hundredths. In landscape the program's width is
        ' the paper's height, so Width 16834 and Height 11909 give paper 827 x 1169.
        If _settings.DefaultPageSettings.Landscape Then
            _settings.DefaultPageSettings.PaperSize = New PaperSize("Custom", CInt(heightTwips / 14.4F), CInt(widthTwips / 14.4F))
        Else
            _settings.DefaultPageSettings.PaperSize = New PaperSize("Custom", CInt(widthTwips / 14.4F), CInt(heightTwips / 14.4F))
        End If
    End Sub

    Public ReadOnly Property TwipsPerPixelX As Single
        Get
            ' The canvas's "pixel" is one hundredth of an inch, so one pixel is 14.4 twips in both
            ' directions.
            Return 14.4F
        End Get
    End Property

    Public ReadOnly Property TwipsPerPixelY As Single
        Get
            Return 14.4F
        End Get
    End Property

#End Region

#Region "Fonts"

    Public Property Font As Font Implements IVB6GraphicsSupport.Font
        Get
            Return _font
        End Get
        Set(value As Font)
            _font = value
        End Set
    End Property

    Public Property FontName As String
        Get
            Return _font.Name
        End Get
        Set(value As String)
            ' Each font helper returns a new Font that replaces the shared field. The canvas sees
            ' it at once.
            _font = VB6Support.FontChangeName6(_font, value)
        End Set
    End Property

    Public Property FontSize As Single
        Get
            Return _font.SizeInPoints
        End Get
        Set(value As Single)
            _font = VB6Support.FontChangeSize6(_font, value)
        End Set
    End Property

    Public Property FontBold As Boolean
        Get
            Return _font.Bold
        End Get
        Set(value As Boolean)
            _font = VB6Support.FontChangeBold6(_font, value)
        End Set
    End Property

    Public Property FontItalic As Boolean
        Get
            Return _font.Italic
        End Get
        Set(value As Boolean)
            _font = VB6Support.FontChangeItalic6(_font, value)
        End Set
    End Property

    Public Property FontUnderline As Boolean
        Get
            Return _font.Underline
        End Get
        Set(value As Boolean)
            ' Builds a new Font with the Underline bit added or removed and every other style bit
            ' kept.
            _font = New Font(_font, If(value, _font.Style Or FontStyle.Underline, _font.Style And Not FontStyle.Underline))
        End Set
    End Property

    Public Property FontStrikethru As Boolean
        Get
            Return _font.Strikeout
        End Get
        Set(value As Boolean)
            _font = New Font(_font, If(value, _font.Style Or FontStyle.Strikeout, _font.Style And Not FontStyle.Strikeout))
        End Set
    End Property

    Public Property FontTransparent As Boolean
        Get
            ' Stored on the canvas, because the canvas draws the text.
            Return _canvas.FontTransparent
        End Get
        Set(value As Boolean)
            _canvas.FontTransparent = value
        End Set
    End Property

    Public ReadOnly Property FontCount As Integer
        Get
            ' Counts the families in the shared installed-font collection. Fonts(index) indexes
            ' the same array from 0.
            Return s_fonts.Families.Length
        End Get
    End Property

    Public ReadOnly Property Fonts(index As Integer) As String
        Get
            Return s_fonts.Families(index).Name
        End Get
    End Property

    ''' <summary>
    ''' Shared by every printer instance, so the fonts are enumerated once per process.
    ''' </summary>
    Private Shared ReadOnly s_fonts As New Drawing.Text.InstalledFontCollection()

#End Region

#Region "Drawing state"

    ''' <summary>
    ''' The drawing position lives on the canvas, which moves it after Line, Circle, PSet and Print.
    ''' NewPage and KillDoc reset it to 0.
    ''' </summary>
    Public Property CurrentX As Single Implements IVB6GraphicsSupport.CurrentX
        Get
            Return _canvas.CurrentX
        End Get
        Set(value As Single)
            _canvas.CurrentX = value
        End Set
    End Property

    Public Property CurrentY As Single Implements IVB6GraphicsSupport.CurrentY
        Get
            Return _canvas.CurrentY
        End Get
        Set(value As Single)
            _canvas.CurrentY = value
        End Set
    End Property

    Public Property ForeColor As Color Implements IVB6GraphicsSupport.ForeColor
        Get
            Return _canvas.ForeColor
        End Get
        Set(value As Color)
            _canvas.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' Kept on the printer only and not passed to the canvas.
    ''' </summary>
    Public Property BackColor As Color = Color.White Implements IVB6GraphicsSupport.BackColor

    Public Property FillColor As Color
        Get
            Return _canvas.FillColor
        End Get
        Set(value As Color)
            _canvas.FillColor = value
        End Set
    End Property

    Public Property FillStyle As VBRUN.FillStyleConstants
        Get
            Return _canvas.FillStyle
        End Get
        Set(value As VBRUN.FillStyleConstants)
            _canvas.FillStyle = value
        End Set
    End Property

    Public Property DrawWidth As Integer
        Get
            Return _canvas.DrawWidth
        End Get
        Set(value As Integer)
            _canvas.DrawWidth = value
        End Set
    End Property

    Public Property DrawStyle As VBRUN.DrawStyleConstants Implements IVB6GraphicsSupport.DrawStyle
        Get
            Return _canvas.DrawStyle
        End Get
        Set(value As VBRUN.DrawStyleConstants)
            _canvas.DrawStyle = value
        End Set
    End Property

    Public Property DrawMode As VBRUN.DrawModeConstants
        Get
            Return _canvas.DrawMode
        End Get
        Set(value As VBRUN.DrawModeConstants)
            _canvas.DrawMode = value
        End Set
    End Property

    Public Property ScaleMode As VBRUN.ScaleModeConstants
        Get
            Return _canvas.ScaleMode
        End Get
        Set(value As VBRUN.ScaleModeConstants)
            _canvas.ScaleMode = value
        End Set
    End Property

    Public Property ScaleLeft As Single
        Get
            Return _canvas.ScaleLeft
        End Get
        Set(value As Single)
            _canvas.ScaleLeft = value
        End Set
    End Property

    Public Property ScaleTop As Single
        Get
            Return _canvas.ScaleTop
        End Get
        Set(value As Single)
            _canvas.ScaleTop = value
        End Set
    End Property

    Public Property ScaleWidth As Single
        Get
            Return _canvas.ScaleWidth
        End Get
        Set(value As Single)
            _canvas.ScaleWidth = value
        End Set
    End Property

    Public Property ScaleHeight As Single
        Get
            Return _canvas.ScaleHeight
        End Get
        Set(value As Single)
            _canvas.ScaleHeight = value
        End Set
    End Property

#End Region

#Region "Drawing"

    ''' <summary>
    ''' Each graphics method only forwards to the canvas, which turns the call into a recorded
    ''' action on the current page.
    ''' </summary>
    Public Sub Line(options As VBRUN.GraphicsOptions, x1 As Single, y1 As Single, x2 As Single, y2 As Single, Optional color As Object = Nothing) Implements IVB6GraphicsSupport.Line
        _canvas.Line(options, x1, y1, x2, y2, color)
    End Sub

    ''' <summary>
    ''' Draws from CurrentX/CurrentY to (x2, y2). Integer.MinValue means no colour was given.
    ''' </summary>
    Public Sub Line(options As VBRUN.GraphicsOptions, x2 As Single, y2 As Single, Optional color As Integer = Integer.MinValue) Implements IVB6GraphicsSupport.Line
        _canvas.Line(options, x2, y2, color)
    End Sub

    Public Sub Circle(options As VBRUN.GraphicsOptions, x As Single, y As Single, radius As Single, Optional color As Object = Nothing, Optional arcStart As Double = 0, Optional arcEnd As Double = 6.283185307179586, Optional aspect As Single = 1) Implements IVB6GraphicsSupport.Circle
        _canvas.Circle(options, x, y, radius, color, arcStart, arcEnd, aspect)
    End Sub

    Public Sub PSet(options As VBRUN.GraphicsOptions, x As Single, y As Single, Optional color As Object = Nothing) Implements IVB6GraphicsSupport.PSet
        _canvas.PSet(options, x, y, color)
    End Sub

    Public Sub Print(ParamArray arguments() As Object) Implements IVB6GraphicsSupport.Print
        _canvas.Print(arguments)
    End Sub

    ''' <summary>
    ''' Prints the same way as Print.
    ''' </summary>
    Public Sub PrintLine(ParamArray arguments() As Object)
        _canvas.Print(arguments)
    End Sub

    Public Sub PaintPicture(picture As Image, x1 As Single, y1 As Single, Optional width1 As Object = Nothing, Optional height1 As Object = Nothing, Optional x2 As Object = Nothing, Optional y2 As Object = Nothing, Optional width2 As Object = Nothing, Optional height2 As Object = Nothing, Optional opcode As Object = Nothing)
        _canvas.PaintPicture(picture, x1, y1, width1, height1, x2, y2, width2, height2)
    End Sub

    Public Sub Scale(ParamArray args() As Single) Implements IVB6GraphicsSupport.Scale
        _canvas.Scale(args)
    End Sub

    ''' <summary>
    ''' A scale of -1 passes on the default choice.
    ''' </summary>
    Public Function ScaleX(width As Single, Optional fromScale As Integer = -1, Optional toScale As Integer = -1) As Single
        Return _canvas.ScaleX(width, fromScale, toScale)
    End Function

    Public Function ScaleY(height As Single, Optional fromScale As Integer = -1, Optional toScale As Integer = -1) As Single
        Return _canvas.ScaleY(height, fromScale, toScale)
    End Function

    Public Function TextWidth(text As String) As Single Implements IVB6GraphicsSupport.TextWidth
        Return _canvas.TextWidth(text)
    End Function

    Public Function TextHeight(text As String) As Single Implements IVB6GraphicsSupport.TextHeight
        Return _canvas.TextHeight(text)
    End Function

#End Region

#Region "Document"

    ''' <summary>Number of the page being drawn (1 before the first NewPage).</summary>
    Public ReadOnly Property Page As Integer
        Get
            ' Before anything is drawn the count is 0, which is reported as page 1. After NewPage
            ' on an empty document the count is 2, so Page is 2.
            Return Math.Max(1, _pages.Count)
        End Get
    End Property

    Public Sub NewPage()
        ' With nothing drawn yet, an empty first page is created before the new one, so that VB6's
        ' NewPage still leaves a blank page 1.
        If _pages.Count = 0 Then _pages.Add(New List(Of Action(Of Graphics))())
        _pages.Add(New List(Of Action(Of Graphics))())
        ' Each new page starts drawing at its top-left corner.
        _canvas.CurrentX = 0 : _canvas.CurrentY = 0
    End Sub

    ''' <summary>Drops the document being drawn.</summary>
    Public Sub KillDoc()
        ' A new list replaces the old one instead of clearing it, because EndDoc still holds the
        ' old list and must keep its pages.
        _pages = New List(Of List(Of Action(Of Graphics)))()
        _canvas.CurrentX = 0 : _canvas.CurrentY = 0
    End Sub

    ''' <summary>Sends the pages drawn so far to the printer (error 482 when it cannot print).</summary>
    Public Sub EndDoc()
        ' The pages are taken before KillDoc, so the next document starts empty even if printing
        ' below fails.
        Dim pages = _pages
        KillDoc()
        ' An empty document prints nothing and writes no files.
        If pages.Count = 0 Then Return
        If PrintsToFile Then
            ' CreateDirectory does nothing when the folder already exists.
            IO.Directory.CreateDirectory(Port)
            ' The millisecond stamp keeps each EndDoc's files apart, for example stamp-1.png and
            ' stamp-2.png for a two-page document.
            Dim stamp As String = Now.ToString("yyyyMMddHHmmssfff")
            For page As Integer = 0 To pages.Count - 1
                ' At 100 dpi one pixel is one hundredth of an inch, so an A4 portrait page becomes
                ' an 827 x 1169 bitmap.
                Using image As New Bitmap(CInt(PageArea.Width), CInt(PageArea.Height))
                    image.SetResolution(100, 100)
                    Using g As Graphics = Graphics.FromImage(image)
                        ' Each page starts white, and then its recorded actions are replayed in
                        ' order.
                        g.Clear(Color.White)
                        For Each action In pages(page)
                            action(g)
                        Next
                    End Using
                    ' Page numbers in file names start at 1.
                    image.Save(IO.Path.Combine(Port, stamp & "-" & (page + 1) & ".png"), Imaging.ImageFormat.Png)
                End Using
            Next
            Return
        End If
        ' The lambda captures this counter. PrintPage runs once per page, and each call replays
        ' the next page.
        Dim index As Integer = 0
        Using doc As New PrintDocument()
            ' The clone lets the printer's settings change while this document is printing.
            doc.PrinterSettings = CType(_settings.Clone(), PrinterSettings)
            doc.DocumentName = VisualBasic6_Support.App6.Path
            AddHandler doc.PrintPage, Sub(s, e)
                                          ' On a printer, GraphicsUnit.Display is one hundredth of
                                          ' an inch, which is the unit the canvas recorded in.
                                          e.Graphics.PageUnit = GraphicsUnit.Display
                                          For Each action In pages(index)
                                              action(e.Graphics)
                                          Next
                                          index += 1
                                          ' Asks for more pages until all are printed. With 3
                                          ' pages, the third call sets index to 3 and ends the
                                          ' job.
                                          e.HasMorePages = index < pages.Count
                                      End Sub
            Try
                doc.Print()
            Catch ex As InvalidPrinterException
                ' An unusable printer becomes VB run-time error 482, carrying the .NET message.
                Err.Raise(482, , ex.Message)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' The first drawing creates page 1 lazily. Every action goes onto the last page, which is the
    ''' one being drawn.
    ''' </summary>
    Private Sub Record(action As Action(Of Graphics))
        If _pages.Count = 0 Then _pages.Add(New List(Of Action(Of Graphics))())
        _pages(_pages.Count - 1).Add(action)
    End Sub

#End Region

    ''' <summary>Pages measured in hundredths of an inch; what is drawn is recorded for EndDoc.</summary>
    Private NotInheritable Class PageCanvas
        Inherits VB6Canvas

        ''' <summary>
        ''' Back reference to the owning printer, used for the font, the page area and recording.
        ''' </summary>
        Private ReadOnly _printer As VB6Printer

        Public Sub New(printer As VB6Printer)
            _printer = printer
            ' Printer ink starts black.
            ForeColor = Color.Black
        End Sub

        ''' <summary>
        ''' Reads and writes the printer's font field, so FontName, FontBold and the rest affect
        ''' text drawn here.
        ''' </summary>
        Public Overrides Property Font As Font
            Get
                Return _printer._font
            End Get
            Set(value As Font)
                _printer._font = value
            End Set
        End Property

        ''' <summary>
        ''' The drawing surface is the printable area in hundredths of an inch, with orientation
        ''' already applied.
        ''' </summary>
        Protected Overrides ReadOnly Property SurfaceSize As SizeF
            Get
                Return _printer.PageArea
            End Get
        End Property

        ''' <summary>
        ''' Must equal the printer's TwipsPerPixelX/Y so that twip coordinates map to the same
        ''' hundredths.
        ''' </summary>
        Protected Overrides ReadOnly Property TwipsPerPixel As Single
            Get
                Return 14.4F
            End Get
        End Property

        ''' <summary>
        ''' Records the action for EndDoc instead of drawing anything now.
        ''' </summary>
        Protected Overrides Sub Draw(action As Action(Of Graphics))
            _printer.Record(action)
        End Sub

        ''' <summary>
        ''' Clearing the page drops the whole document being drawn.
        ''' </summary>
        Public Overrides Sub Clear(backColor As Color)
            _printer.KillDoc()
        End Sub
    End Class

End Class

''' <summary>VB6's Printers collection: the printers installed (Item is 0-based).</summary>
<VB6Object("VB.Printers")>
Public Class VB6Printers
    Implements IEnumerable(Of VB6Printer)

    ''' <summary>The names of the printers installed, or the one that prints to files where there is none.</summary>
    Private Function Names() As List(Of String)
        ' Lists the names of the installed printers in the order the print system gives them.
        Dim result As List(Of String) = PrinterSettings.InstalledPrinters.Cast(Of String)().ToList()
        ' FilePrinterFolder is non-empty only when no printer is installed, so the list is either
        ' the installed printers or just the file printer.
        If VB6Printer.FilePrinterFolder() <> "" Then result.Add(VB6Printer.FilePrinterName)
        Return result
    End Function

    Private Function List() As List(Of VB6Printer)
        ' Each entry is a new VB6Printer with its own settings, not shared with other entries or
        ' with the Printer object.
        Return Names().Select(Function(name) New VB6Printer(name)).ToList()
    End Function

    Public ReadOnly Property Count As Integer
        Get
            ' The count is recomputed on every call, so it follows printers being added or
            ' removed.
            Return Names().Count
        End Get
    End Property

    Default Public ReadOnly Property Item(index As Integer) As VB6Printer
        Get
            ' Returns a new instance on each access. An index outside 0 to Count-1 throws from the
            ' list.
            Return New VB6Printer(Names()(index))
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of VB6Printer) Implements IEnumerable(Of VB6Printer).GetEnumerator
        ' Enumerates a snapshot of the printers taken when enumeration starts.
        Return List().GetEnumerator()
    End Function

    Private Function IEnumerable_GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        ' The non-generic enumerator reuses the generic one.
        Return GetEnumerator()
    End Function
End Class
