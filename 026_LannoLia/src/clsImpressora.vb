' Declares every member that a printer target has to provide to the report code. Most members are
' properties and drawing calls in the form of the VB6 Printer object, and Portuguese-named members
' such as Imprime, Linha, Ponto and Escala sit beside them. ScaleX and ScaleY take their units as
' VBRUN's ScaleModeConstants, which the import above brings in. An implementing class must also
' keep the page, pen, font and scale state that callers set and read back through these
' properties.
Imports VBLibrary.VBRUN
' The printer as the report code sees it (modSUPRINT.Impressora): the Windows printer (clsImpressoraClass) or the PDF
' writer (clsImpressoraPDF) implement it.
Public Interface clsImpressora
    Property ColorMode As Short
    Property Copies As Short
    Property CurrentX As Single
    Property CurrentY As Single
    Property DefaultPrinter As Object
    ReadOnly Property DeviceName As String
    Property DrawMode As Short
    Property DrawStyle As Short
    Property DrawWidth As Short
    ReadOnly Property DriverName As String
    Property Duplex As Short
    Sub EndDoc()
    Sub Escala(ByVal X1 As Single, ByVal Y1 As Single, ByVal X2 As Single, ByVal Y2 As Single)
    Property FillColor As Integer
    Property FillStyle As Short
    Property Font As Font
    Property FontBold As Boolean
    ReadOnly Property FontCount As Short
    Property FontItalic As Boolean
    Property FontName As String
    ''' <summary>
    ''' FontName is overloaded: the form without parameters reads or sets the current font, and this
    ''' read-only form takes an index, parIndice, next to the FontCount property.
    ''' </summary>
    ReadOnly Property FontName(ByVal parIndice As Short) As String
    Property FontSize As Single
    Property FontStrikethru As Boolean
    Property FontTransparent As Boolean
    Property FontUnderline As Boolean
    Property ForeColor As Integer
    ReadOnly Property hDC As Integer
    Property Height As Integer
    Sub Imprime(parConteudo As Object, Optional parNovaLinhaDepois As Boolean = True)
    Sub KillDoc()
    ''' <summary>
    ''' Line and Linha have the same signature, so every implementation has to supply both members
    ''' separately.
    ''' </summary>
    Sub Line(ByVal Step1 As Boolean, ByVal X1 As Single, ByVal Y1 As Single, ByVal Step2 As Boolean, ByVal X2 As Single, ByVal Y2 As Single, Optional ByVal Color As Integer = &H80000000, Optional ByVal B As Boolean = False, Optional ByVal F As Boolean = False)
    Sub Linha(ByVal Step1 As Boolean, ByVal X1 As Single, ByVal Y1 As Single, ByVal Step2 As Boolean, ByVal X2 As Single, ByVal Y2 As Single, Optional ByVal Color As Integer = &H80000000, Optional ByVal B As Boolean = False, Optional ByVal F As Boolean = False)
    Sub NewPage()
    Property Orientation As Short
    ReadOnly Property Page As Short
    ''' <summary>
    ''' All six optional arguments share one fixed marker string as their default, so an
    ''' implementation receives that string, not Nothing, when a caller leaves them out.
    ''' </summary>
    Sub PaintPicture(ByVal Picture As System.Drawing.Image, ByVal X1 As Single, ByVal Y1 As Single, Optional ByVal Width1 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Height1 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal X2 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Y2 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Width2 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Height2 As Object = "(Missing Value)" & ChrW(11) & ChrW(12), Optional ByVal Opcode As Object = "(Missing Value)" & ChrW(11) & ChrW(12))
    Property PaperBin As Short
    Property PaperSize As Short
    Sub Ponto(ByVal Step1 As Boolean, ByVal X As Single, ByVal Y As Single, ByVal Color As Integer)
    ReadOnly Property Port As String
    Property PrintQuality As Short
    Property RightToLeft As Boolean
    Property ScaleHeight As Single
    Property ScaleLeft As Single
    Property ScaleMode As Short
    Property ScaleTop As Single
    Property ScaleWidth As Single
    Function ScaleX(ByVal Width As Single, ByVal FromScale As ScaleModeConstants, ByVal ToScale As ScaleModeConstants) As Single
    Function ScaleY(ByVal Height As Single, ByVal FromScale As ScaleModeConstants, ByVal ToScale As ScaleModeConstants) As Single
    Sub SetDefaultPrinterByName(parNome As String)
    Function TextHeight(ByVal Str As String) As Single
    Function TextWidth(ByVal Str As String) As Single
    Property TrackDefault As Boolean
    ReadOnly Property TwipsPerPixelX As Single
    ReadOnly Property TwipsPerPixelY As Single
    Property Width As Integer
    Property Zoom As Integer
End Interface
