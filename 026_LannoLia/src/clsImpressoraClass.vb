' Exposes a VB6-style printer to COM clients through the clsImpressora interface by forwarding
' every property and method to the object held in Printer6. Nearly all properties read and write
' Printer6 directly with no validation, so the value ranges are whatever Printer6 accepts. Setting
' DefaultPrinter or calling SetDefaultPrinterByName replaces Printer6, which changes the target of
' every later call made through this class. Colors cross the interface as OLE integers and are
' converted to and from Printer6's own color type. The drawing methods turn boolean Step, box and
' fill flags into GraphicsOptions values, and PaintPicture turns omitted optional arguments into a
' fixed placeholder value.
Imports System.Drawing.Printing
Imports SMO
Imports VBLibrary
Imports VBLibrary.VBRUN
Imports VisualBasic6_Support
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' The ProgId and VB6Object attributes give the class the name that COM and VB6-style clients use
''' to create it.
''' </summary>
<System.Runtime.InteropServices.ProgId("dorsaBex.clsImpressora")> _
<VB6Object("dorsaBex.clsImpressora")> _
Public Class clsImpressoraClass
    Implements clsImpressora

    ''' <summary>
    ''' Like most members below, this property is a plain pass-through to Printer6, so reads always
    ''' reflect the printer's current state.
    ''' </summary>
    Public Property ColorMode As Short Implements clsImpressora.ColorMode
        Get
            Return Printer6.ColorMode
        End Get
        Set(value As Short)
            Printer6.ColorMode = value
        End Set
    End Property
    Public Property Copies As Short Implements clsImpressora.Copies
        Get
            Return Printer6.Copies
        End Get
        Set(value As Short)
            Printer6.Copies = value
        End Set
    End Property
    ''' <summary>
    ''' CurrentX and CurrentY are the position that relative drawing (Step flags) and Imprime start
    ''' from, expressed in the current scale units.
    ''' </summary>
    Public Property CurrentX As Single Implements clsImpressora.CurrentX
        Get
            Return Printer6.CurrentX
        End Get
        Set(value As Single)
            Printer6.CurrentX = value
        End Set
    End Property
    Public Property CurrentY As Single Implements clsImpressora.CurrentY
        Get
            Return Printer6.CurrentY
        End Get
        Set(value As Single)
            Printer6.CurrentY = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the Printer6 object itself, typed as Object. The setter casts the value
    ''' to VB6Printer, so any other type raises an InvalidCastException. The cast object is passed
    ''' through supRetornaImpressora, and its result is stored in place of the current Printer6.
    ''' </summary>
    Public Property DefaultPrinter As Object Implements clsImpressora.DefaultPrinter
        Get
            Return Printer6
        End Get
        Set(value As Object)
            Printer6 = supRetornaImpressora(CType(value, VB6Printer))
        End Set
    End Property
    Public ReadOnly Property DeviceName As String Implements clsImpressora.DeviceName
        Get
            Return Printer6.DeviceName
        End Get
    End Property
    Public Property DrawMode As Short Implements clsImpressora.DrawMode
        Get
            Return Printer6.DrawMode
        End Get
        Set(value As Short)
            Printer6.DrawMode = value
        End Set
    End Property
    Public Property DrawStyle As Short Implements clsImpressora.DrawStyle
        Get
            Return Printer6.DrawStyle
        End Get
        Set(value As Short)
            Printer6.DrawStyle = value
        End Set
    End Property
    Public Property DrawWidth As Short Implements clsImpressora.DrawWidth
        Get
            Return Printer6.DrawWidth
        End Get
        Set(value As Short)
            Printer6.DrawWidth = value
        End Set
    End Property
    Public ReadOnly Property DriverName As String Implements clsImpressora.DriverName
        Get
            Return Printer6.DriverName
        End Get
    End Property
    Public Property Duplex As Short Implements clsImpressora.Duplex
        Get
            Return Printer6.Duplex
        End Get
        Set(value As Short)
            Printer6.Duplex = value
        End Set
    End Property
    ''' <summary>
    ''' The getter converts Printer6's color to an OLE integer with ToOleColor6, and the setter
    ''' converts back with FromOleColor6. Callers therefore always work with integer OLE colors, the
    ''' same form that Linha uses for its default color.
    ''' </summary>
    Public Property FillColor As Integer Implements clsImpressora.FillColor
        Get
            Return VB6Support.ToOleColor6(Printer6.FillColor)
        End Get
        Set(value As Integer)
            Printer6.FillColor = VB6Support.FromOleColor6(value)
        End Set
    End Property
    Public Property FillStyle As Short Implements clsImpressora.FillStyle
        Get
            Return Printer6.FillStyle
        End Get
        Set(value As Short)
            Printer6.FillStyle = value
        End Set
    End Property
    Public Property Font As Drawing.Font Implements clsImpressora.Font
        Get
            Return Printer6.Font
        End Get
        Set(value As Drawing.Font)
            Printer6.Font = value
        End Set
    End Property
    Public Property FontBold As Boolean Implements clsImpressora.FontBold
        Get
            Return Printer6.FontBold
        End Get
        Set(value As Boolean)
            Printer6.FontBold = value
        End Set
    End Property
    Public ReadOnly Property FontCount As Short Implements clsImpressora.FontCount
        Get
            Return Printer6.FontCount
        End Get
    End Property
    Public Property FontItalic As Boolean Implements clsImpressora.FontItalic
        Get
            Return Printer6.FontItalic
        End Get
        Set(value As Boolean)
            Printer6.FontItalic = value
        End Set
    End Property
    Public Property FontName As String Implements clsImpressora.FontName
        Get
            Return Printer6.FontName
        End Get
        Set(value As String)
            Printer6.FontName = value
        End Set
    End Property
    ''' <summary>
    ''' The index is forwarded to Printer6.Fonts unchanged, with no bounds check in this class.
    ''' </summary>
    Public ReadOnly Property Fonts(parIndice As Short) As String Implements clsImpressora.FontName
        Get
            Return Printer6.Fonts(parIndice)
        End Get
    End Property
    Public Property FontSize As Single Implements clsImpressora.FontSize
        Get
            Return Printer6.FontSize
        End Get
        Set(value As Single)
            Printer6.FontSize = value
        End Set
    End Property
    Public Property FontStrikethru As Boolean Implements clsImpressora.FontStrikethru
        Get
            Return Printer6.FontStrikethru
        End Get
        Set(value As Boolean)
            Printer6.FontStrikethru = value
        End Set
    End Property
    Public Property FontTransparent As Boolean Implements clsImpressora.FontTransparent
        Get
            Return Printer6.FontTransparent
        End Get
        Set(value As Boolean)
            Printer6.FontTransparent = value
        End Set
    End Property
    Public Property FontUnderline As Boolean Implements clsImpressora.FontUnderline
        Get
            Return Printer6.FontUnderline
        End Get
        Set(value As Boolean)
            Printer6.FontUnderline = value
        End Set
    End Property
    ''' <summary>
    ''' ForeColor uses the same OLE conversions as FillColor. Linha reads it as the color to use
    ''' when no explicit color is given.
    ''' </summary>
    Public Property ForeColor As Integer Implements clsImpressora.ForeColor
        Get
            Return VB6Support.ToOleColor6(Printer6.ForeColor)
        End Get
        Set(value As Integer)
            Printer6.ForeColor = VB6Support.FromOleColor6(value)
        End Set
    End Property
    ''' <summary>
    ''' This is the device context handle that Printer6 reports, returned without conversion.
    ''' </summary>
    Public ReadOnly Property hDC As Integer Implements clsImpressora.hDC
        Get
            Return Printer6.hDC
        End Get
    End Property
    Public Property Height As Integer Implements clsImpressora.Height
        Get
            Return Printer6.Height
        End Get
        Set(value As Integer)
            Printer6.Height = value
        End Set
    End Property
    Public Property Orientation As Short Implements clsImpressora.Orientation
        Get
            Return Printer6.Orientation
        End Get
        Set(value As Short)
            Printer6.Orientation = value
        End Set
    End Property
    Public ReadOnly Property Page As Short Implements clsImpressora.Page
        Get
            Return Printer6.Page
        End Get
    End Property
    ''' <summary>
    ''' When supModoIDE() returns True, the setter drops the value and the getter keeps returning
    ''' the bin Printer6 already had.
    ''' </summary>
    Public Property PaperBin As Short Implements clsImpressora.PaperBin
        Get
            Return Printer6.PaperBin
        End Get
        Set(value As Short)
            If Not supModoIDE() Then
                Printer6.PaperBin = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' PaperSize follows the same rule as PaperBin: assignments are skipped while supModoIDE()
    ''' returns True.
    ''' </summary>
    Public Property PaperSize As Short Implements clsImpressora.PaperSize
        Get
            Return Printer6.PaperSize
        End Get
        Set(value As Short)
            If Not supModoIDE() Then
                Printer6.PaperSize = value
            End If
        End Set
    End Property
    Public ReadOnly Property Port As String Implements clsImpressora.Port
        Get
            Return Printer6.Port
        End Get
    End Property
    Public Property PrintQuality As Short Implements clsImpressora.PrintQuality
        Get
            Return Printer6.PrintQuality
        End Get
        Set(value As Short)
            Printer6.PrintQuality = value
        End Set
    End Property
    Public Property RightToLeft As Boolean Implements clsImpressora.RightToLeft
        Get
            Return Printer6.RightToLeft
        End Get
        Set(value As Boolean)
            Printer6.RightToLeft = value
        End Set
    End Property
    ''' <summary>
    ''' The Scale* properties define the coordinate system that CurrentX/CurrentY, the drawing calls
    ''' and TextWidth/TextHeight use. Escala sets all of them at once.
    ''' </summary>
    Public Property ScaleHeight As Single Implements clsImpressora.ScaleHeight
        Get
            Return Printer6.ScaleHeight
        End Get
        Set(value As Single)
            Printer6.ScaleHeight = value
        End Set
    End Property
    Public Property ScaleLeft As Single Implements clsImpressora.ScaleLeft
        Get
            Return Printer6.ScaleLeft
        End Get
        Set(value As Single)
            Printer6.ScaleLeft = value
        End Set
    End Property
    Public Property ScaleMode As Short Implements clsImpressora.ScaleMode
        Get
            Return Printer6.ScaleMode
        End Get
        Set(value As Short)
            Printer6.ScaleMode = value
        End Set
    End Property
    Public Property ScaleTop As Single Implements clsImpressora.ScaleTop
        Get
            Return Printer6.ScaleTop
        End Get
        Set(value As Single)
            Printer6.ScaleTop = value
        End Set
    End Property
    Public Property ScaleWidth As Single Implements clsImpressora.ScaleWidth
        Get
            Return Printer6.ScaleWidth
        End Get
        Set(value As Single)
            Printer6.ScaleWidth = value
        End Set
    End Property
    Public Property TrackDefault As Boolean Implements clsImpressora.TrackDefault
        Get
            Return Printer6.TrackDefault
        End Get
        Set(value As Boolean)
            Printer6.TrackDefault = value
        End Set
    End Property
    ''' <summary>
    ''' These are read-only conversion factors from Printer6. They are useful with ScaleX and ScaleY
    ''' when mixing pixel and twip measurements.
    ''' </summary>
    Public ReadOnly Property TwipsPerPixelX As Single Implements clsImpressora.TwipsPerPixelX
        Get
            Return Printer6.TwipsPerPixelX
        End Get
    End Property
    Public ReadOnly Property TwipsPerPixelY As Single Implements clsImpressora.TwipsPerPixelY
        Get
            Return Printer6.TwipsPerPixelY
        End Get
    End Property
    Public Property Width As Integer Implements clsImpressora.Width
        Get
            Return Printer6.Width
        End Get
        Set(value As Integer)
            Printer6.Width = value
        End Set
    End Property
    Public Property Zoom As Integer Implements clsImpressora.Zoom
        Get
            Return Printer6.Zoom
        End Get
        Set(value As Integer)
            Printer6.Zoom = value
        End Set
    End Property

    ''' <summary>
    ''' When Step is True, parX and parY are passed with GraphicsOptions.Relative, so they are taken
    ''' relative to the current position; otherwise they are absolute. Unlike Linha, parColor is
    ''' passed as is, with no default and no OLE conversion.
    ''' </summary>
    Public Sub Circulo([Step] As Boolean, parX As Single, parY As Single, parRadius As Single, parColor As Integer, parStart As Single, parEnd As Single, parAspect As Single)
        If [Step] Then
            Printer6.Circle(GraphicsOptions.Relative, parX, parY, parRadius, parColor, parStart, parEnd, parAspect)
        Else
            Printer6.Circle(GraphicsOptions.Absolute, parX, parY, parRadius, parColor, parStart, parEnd, parAspect)
        End If
    End Sub

    ''' <summary>
    ''' EndDoc and KillDoc simply forward to Printer6. Whether the page is sent or discarded is
    ''' decided there.
    ''' </summary>
    Public Sub EndDoc() Implements clsImpressora.EndDoc
        Printer6.EndDoc()
    End Sub

    ''' <summary>
    ''' All four corners are forwarded to Printer6.Scale, which redefines the
    ''' ScaleLeft/Top/Width/Height coordinate system for later drawing.
    ''' </summary>
    Public Sub Escala(X1 As Single, Y1 As Single, X2 As Single, Y2 As Single) Implements clsImpressora.Escala
        Printer6.Scale(X1, Y1, X2, Y2)
    End Sub

    ''' <summary>
    ''' With the default True, PrintLine ends the line after the content. With False, Print leaves
    ''' the position after the text, so the next Imprime call continues on the same line.
    ''' </summary>
    Public Sub Imprime(parConteudo As Object, Optional parNovaLinhaDepois As Boolean = True) Implements clsImpressora.Imprime
        If parNovaLinhaDepois Then
            Printer6.PrintLine(parConteudo)
        Else
            Printer6.Print(parConteudo)
        End If
    End Sub

    Public Sub KillDoc() Implements clsImpressora.KillDoc
        Printer6.KillDoc()
    End Sub

    ''' <summary>
    ''' Line exists only to satisfy the interface's Line member. It forwards every argument
    ''' unchanged to Linha, so both names draw identically.
    ''' </summary>
    Public Sub Line(Step1 As Boolean, X1 As Single, Y1 As Single, Step2 As Boolean, X2 As Single, Y2 As Single, Optional Color As Integer = Integer.MinValue, Optional B As Boolean = False, Optional F As Boolean = False) Implements clsImpressora.Line
        Call Linha(Step1, X1, Y1, Step2, X2, Y2, Color, B, F)
    End Sub

    ''' <summary>
    ''' Step1 makes the start point relative, Step2 makes the end point relative, B draws a box, and
    ''' F fills that box. F has no effect unless B is True.
    ''' </summary>
    Public Sub Linha(Step1 As Boolean, X1 As Single, Y1 As Single, Step2 As Boolean, X2 As Single, Y2 As Single, Optional Color As Integer = Integer.MinValue, Optional B As Boolean = False, Optional F As Boolean = False) Implements clsImpressora.Linha
        Dim lCor As Integer
        ' Integer.MinValue is the marker for an omitted Color. In that case the line uses
        ' Printer6's current ForeColor converted to an OLE integer, so MinValue itself can never
        ' be drawn as a color.
        If Color = Integer.MinValue Then
            lCor = VB6Support.ToOleColor6(Printer6.ForeColor)
        Else
            lCor = Color
        End If
        ' The twelve branches cover every combination of Step1 (2 values) × Step2 (2 values) × box
        ' mode (none, outline, filled), so exactly one call runs. For example, Step1=False,
        ' Step2=True, B=True, F=False selects RelativeEnd Or BoxOutline. In every branch all four
        ' coordinates are passed unchanged; only the flags differ.
        If Not Step1 And Not Step2 And Not B Then
            Printer6.Line(GraphicsOptions.Absolute, X1, Y1, X2, Y2, lCor)
        ElseIf Not Step1 And Not Step2 And B And Not F Then
            Printer6.Line(GraphicsOptions.BoxOutline, X1, Y1, X2, Y2, lCor)
        ElseIf Not Step1 And Not Step2 And B And F Then
            Printer6.Line(GraphicsOptions.BoxFilled, X1, Y1, X2, Y2, lCor)
        ElseIf Not Step1 And Step2 And Not B Then
            Printer6.Line(GraphicsOptions.RelativeEnd, X1, Y1, X2, Y2, lCor)
        ElseIf Not Step1 And Step2 And B And Not F Then
            Printer6.Line(GraphicsOptions.RelativeEnd Or GraphicsOptions.BoxOutline, X1, Y1, X2, Y2, lCor)
        ElseIf Not Step1 And Step2 And B And F Then
            Printer6.Line(GraphicsOptions.RelativeEnd Or GraphicsOptions.BoxFilled, X1, Y1, X2, Y2, lCor)
        ElseIf Step1 And Not Step2 And Not B Then
            Printer6.Line(GraphicsOptions.Relative, X1, Y1, X2, Y2, lCor)
        ElseIf Step1 And Not Step2 And B And Not F Then
            Printer6.Line(GraphicsOptions.Relative Or GraphicsOptions.BoxOutline, X1, Y1, X2, Y2, lCor)
        ElseIf Step1 And Not Step2 And B And F Then
            Printer6.Line(GraphicsOptions.Relative Or GraphicsOptions.BoxFilled, X1, Y1, X2, Y2, lCor)
        ElseIf Step1 And Step2 And Not B Then
            Printer6.Line(GraphicsOptions.Relative Or GraphicsOptions.RelativeEnd, X1, Y1, X2, Y2, lCor)
        ElseIf Step1 And Step2 And B And Not F Then
            Printer6.Line(GraphicsOptions.Relative Or GraphicsOptions.RelativeEnd Or GraphicsOptions.BoxOutline, X1, Y1, X2, Y2, lCor)
        ElseIf Step1 And Step2 And B And F Then
            Printer6.Line(GraphicsOptions.Relative Or GraphicsOptions.RelativeEnd Or GraphicsOptions.BoxFilled, X1, Y1, X2, Y2, lCor)
        End If
    End Sub

    ''' <summary>
    ''' This forwards to Printer6.NewPage. The Page property reads the page number that Printer6
    ''' keeps.
    ''' </summary>
    Public Sub NewPage() Implements clsImpressora.NewPage
        Printer6.NewPage()
    End Sub

    ''' <summary>
    ''' Each optional argument defaults to a marker string. FixOptionalParameter6 and IsMissing6
    ''' then treat that marker as "not supplied".
    ''' </summary>
    Public Sub PaintPicture(Picture As Drawing.Image, X1 As Single, Y1 As Single, Optional Width1 As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed, Optional Height1 As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed, Optional X2 As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed, Optional Y2 As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed, Optional Width2 As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed, Optional Height2 As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed, Optional Opcode As Object = "(Missing Value)" & vbVerticalTab & vbFormFeed) Implements clsImpressora.PaintPicture
        ' This is the raster operation used whenever Opcode is omitted.
        Const REALvbSrcCopy As Integer = 13369376
        ' This is the placeholder handed to Printer6 for every size or source argument that is
        ' treated as omitted.
        Const REALvbSemValor As Single = -32768.0F
        ' The parameters are normalised before the IsMissing6 checks so that an omitted argument
        ' is recognised however the caller left it out.
        Call VB6VariantMethods.FixOptionalParameter6(Width1, Height1, X2, Y2, Width2, Height2, Opcode)
        ' The checks stop at the first missing argument, and every later argument is replaced by
        ' REALvbSemValor even if it was supplied. For example, with Width1=100, Height1 omitted
        ' and X2=5, the second branch runs and X2 is ignored. Supplied values go through CSng and
        ' CInt, so arguments that cannot be converted raise an exception.
        If VB6VariantMethods.IsMissing6(Width1) Then
            Printer6.PaintPicture(Picture, X1, Y1, REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSrcCopy)
        ElseIf VB6VariantMethods.IsMissing6(Height1) Then
            Printer6.PaintPicture(Picture, X1, Y1, CSng(Width1), REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSrcCopy)
        ElseIf VB6VariantMethods.IsMissing6(X2) Then
            Printer6.PaintPicture(Picture, X1, Y1, CSng(Width1), CSng(Height1), REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSrcCopy)
        ElseIf VB6VariantMethods.IsMissing6(Y2) Then
            Printer6.PaintPicture(Picture, X1, Y1, CSng(Width1), CSng(Height1), CSng(X2), REALvbSemValor, REALvbSemValor, REALvbSemValor, REALvbSrcCopy)
        ElseIf VB6VariantMethods.IsMissing6(Width2) Then
            Printer6.PaintPicture(Picture, X1, Y1, CSng(Width1), CSng(Height1), CSng(X2), CSng(Y2), REALvbSemValor, REALvbSemValor, REALvbSrcCopy)
        ElseIf VB6VariantMethods.IsMissing6(Height2) Then
            Printer6.PaintPicture(Picture, X1, Y1, CSng(Width1), CSng(Height1), CSng(X2), CSng(Y2), CSng(Width2), REALvbSemValor, REALvbSrcCopy)
        ElseIf VB6VariantMethods.IsMissing6(Opcode) Then
            Printer6.PaintPicture(Picture, X1, Y1, CSng(Width1), CSng(Height1), CSng(X2), CSng(Y2), CSng(Width2), CSng(Height2), REALvbSrcCopy)
        Else
            Printer6.PaintPicture(Picture, X1, Y1, CSng(Width1), CSng(Height1), CSng(X2), CSng(Y2), CSng(Width2), CSng(Height2), CInt(Opcode))
        End If
    End Sub

    ''' <summary>
    ''' Step selects Relative or Absolute just as in Circulo. Color is required and passed straight
    ''' through, with no MinValue default as in Linha.
    ''' </summary>
    Public Sub Ponto([Step] As Boolean, X As Single, Y As Single, Color As Integer) Implements clsImpressora.Ponto
        If [Step] Then
            Printer6.PSet(GraphicsOptions.Relative, X, Y, Color)
        Else
            Printer6.PSet(GraphicsOptions.Absolute, X, Y, Color)
        End If
    End Sub

    ''' <summary>
    ''' This converts a horizontal measurement between the given scale modes using Printer6's
    ''' conversion. ScaleY does the same vertically.
    ''' </summary>
    Public Function ScaleX(Width As Single, FromScale As VBLibrary.VBRUN.ScaleModeConstants, ToScale As VBLibrary.VBRUN.ScaleModeConstants) As Single Implements clsImpressora.ScaleX
        Return Printer6.ScaleX(Width, FromScale, ToScale)
    End Function

    Public Function ScaleY(Height As Single, FromScale As VBLibrary.VBRUN.ScaleModeConstants, ToScale As VBLibrary.VBRUN.ScaleModeConstants) As Single Implements clsImpressora.ScaleY
        Return Printer6.ScaleY(Height, FromScale, ToScale)
    End Function

    ''' <summary>
    ''' Printer6 is replaced by whatever supRetornaImpressoraPorNome returns for the name. This
    ''' class does not check the result before later calls use it.
    ''' </summary>
    Public Sub SetDefaultPrinterByName(parNome As String) Implements clsImpressora.SetDefaultPrinterByName
        Printer6 = supRetornaImpressoraPorNome(parNome)
    End Sub

    ''' <summary>
    ''' The measurement comes from Printer6, so set the font properties and scale before calling
    ''' TextHeight or TextWidth if the result must match what Imprime will print.
    ''' </summary>
    Public Function TextHeight(Str As String) As Single Implements clsImpressora.TextHeight
        Return Printer6.TextHeight(Str)
    End Function

    ''' <summary>
    ''' Like TextHeight, the width is measured by Printer6 with its current settings. It is useful
    ''' for setting CurrentX to right-align or centre text before Imprime.
    ''' </summary>
    Public Function TextWidth(Str As String) As Single Implements clsImpressora.TextWidth
        Return Printer6.TextWidth(Str)
    End Function

End Class
