' Less common VB6 controls over Windows Forms: the Data control (a DAO recordset for bound controls), MSFlexGrid,
' MonthView, the placeholder of an OLE container, and the WebBrowser.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VBLibrary.Events

''' <summary>VB6 Data control: opens RecordSource of the database (DatabaseName or Connect) and moves through it.</summary>
<VB6Object("VB.Data")>
Public Class VB6Data
    Inherits Control

    Private _recordset As DAORecordset
    Private _database As DAODatabase

    Public Property DatabaseName As String = ""
    Public Property Connect As String = ""
    Public Property RecordSource As String = ""
    Public Property RecordsetType As Integer = DAOEnums.RecordsetTypeEnum.dbOpenDynaset
    Public Property [ReadOnly] As Boolean
    Public Property BOFAction As VBRUN.DataBOFconstants = VBRUN.DataBOFconstants.vbBOFActionMoveFirst
    Public Property EOFAction As VBRUN.DataEOFConstants = VBRUN.DataEOFConstants.vbEOFActionMoveLast

    Public Property Caption As String
        Get
            Return Text
        End Get
        Set(value As String)
            Text = value
        End Set
    End Property

    ''' <summary>The recordset that the bound controls show (opened by Refresh, or given by the program).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Recordset As DAORecordset
        Get
            Return _recordset
        End Get
        Set(value As DAORecordset)
            _recordset = value
            RaiseEvent Reposition()
        End Set
    End Property

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Database As DAODatabase
        Get
            Return _database
        End Get
    End Property

    Public Event Reposition As VB6EventHandler

    ''' <summary>Opens (again) the database and RecordSource.</summary>
    Public Shadows Sub Refresh()
        If _database Is Nothing Then
            _database = VB6Methods.DBEngine6.OpenDatabase(DatabaseName, False, [ReadOnly], Connect)
        End If
        Recordset = _database.OpenRecordset(RecordSource, RecordsetType)
    End Sub

    ''' <summary>Writes the current record's changes.</summary>
    Public Sub UpdateRecord()
        If _recordset IsNot Nothing AndAlso _recordset.EditMode <> DAOEnums.EditModeEnum.dbEditNone Then _recordset.Update()
    End Sub
End Class

''' <summary>VB6 MSFlexGrid over a DataGridView: Rows and Cols, the current Row and Col, Text of the current cell.</summary>
<VB6Object("MSFlexGridLib.MSFlexGrid")>
Public Class VB6MSFlexGrid
    Inherits DataGridView

    Private _row, _col As Integer

    Public Sub New()
        MyBase.New()
        AllowUserToAddRows = False
        AllowUserToDeleteRows = False
        RowHeadersVisible = False
        ColumnHeadersVisible = False
    End Sub

    Public Property Cols As Integer
        Get
            Return ColumnCount
        End Get
        Set(value As Integer)
            ColumnCount = value
        End Set
    End Property

    Public Property Rows As Integer
        Get
            Return RowCount
        End Get
        Set(value As Integer)
            RowCount = value
        End Set
    End Property

    Public Property FixedCols As Integer
    Public Property FixedRows As Integer
    Public Property HighLight As MSFlexGridLib.HighLightSettings

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer

    Public Property Row As Integer
        Get
            Return _row
        End Get
        Set(value As Integer)
            _row = value
        End Set
    End Property

    Public Property Col As Integer
        Get
            Return _col
        End Get
        Set(value As Integer)
            _col = value
        End Set
    End Property

    ''' <summary>The text of the cell at Row, Col.</summary>
    Public Overrides Property Text As String
        Get
            If _row >= RowCount OrElse _col >= ColumnCount Then Return ""
            Return Convert.ToString(Me(_col, _row).Value)
        End Get
        Set(value As String)
            Me(_col, _row).Value = value
        End Set
    End Property

    Public Property TextMatrix(row As Integer, col As Integer) As String
        Get
            Return Convert.ToString(Me(col, row).Value)
        End Get
        Set(value As String)
            Me(col, row).Value = value
        End Set
    End Property

    ''' <summary>Width of a column in twips.</summary>
    Public Property ColWidth(index As Integer) As Single
        Get
            Return Columns(index).Width * VB6Utils.TwipsPerPixelX
        End Get
        Set(value As Single)
            Columns(index).Width = Math.Max(Columns(index).MinimumWidth, CInt(value / VB6Utils.TwipsPerPixelX))
        End Set
    End Property

    ''' <summary>Alignment of a column's cells: left, centre or right (value \ 3) and top, centre or bottom (value Mod 3).</summary>
    Public Property ColAlignment(index As Integer) As MSFlexGridLib.AlignmentSettings
        Get
            Dim a As Integer = Columns(index).DefaultCellStyle.Alignment
            If a = 0 Then a = DataGridViewContentAlignment.MiddleLeft
            Dim row As Integer = If(a >= 256, 2, If(a >= 16, 1, 0))
            Dim col As Integer = If((a >> (4 * row)) = 4, 2, (a >> (4 * row)) - 1)
            Return CType(col * 3 + row, MSFlexGridLib.AlignmentSettings)
        End Get
        Set(value As MSFlexGridLib.AlignmentSettings)
            Columns(index).DefaultCellStyle.Alignment = CType((1 << (value \ 3)) << (4 * (value Mod 3)), DataGridViewContentAlignment)
        End Set
    End Property

    Public Sub AddItem(item As String, Optional index As Object = Nothing)
        Dim values = item.Split(ControlChars.Tab)
        Dim at As Integer = If(index Is Nothing, RowCount, CInt(index))
        MyBase.Rows.Insert(at, 1)
        For i As Integer = 0 To Math.Min(values.Length, ColumnCount) - 1
            Me(i, at).Value = values(i)
        Next
    End Sub

    Public Sub RemoveItem(index As Integer)
        MyBase.Rows.RemoveAt(index)
    End Sub
End Class

''' <summary>VB6 MonthView: a calendar with the chosen date (Value, Day, Month, Year) and its VB6 events.</summary>
<VB6Object("MSComCtl2.MonthView")>
Public Class VB6MonthView
    Inherits MonthCalendar
    Implements ISupportInitialize

    ''' <summary>The designer brackets its settings with BeginInit and EndInit; the date it sets raises no SelChange, as in VB6.</summary>
    Private _inicializando As Boolean

    Private Sub BeginInit() Implements ISupportInitialize.BeginInit
        _inicializando = True
    End Sub

    Private Sub EndInit() Implements ISupportInitialize.EndInit
        _inicializando = False
    End Sub

    Public Sub New()
        MyBase.New()
        MaxSelectionCount = 1
    End Sub

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Value As Date
        Get
            Return SelectionStart
        End Get
        Set(value As Date)
            SetDate(value)
        End Set
    End Property

    Public ReadOnly Property Day As Integer
        Get
            Return Value.Day
        End Get
    End Property

    Public ReadOnly Property Month As Integer
        Get
            Return Value.Month
        End Get
    End Property

    Public ReadOnly Property Year As Integer
        Get
            Return Value.Year
        End Get
    End Property

    ''' <summary>The weekday of the chosen date, 1 (Sunday) to 7 (Saturday).</summary>
    Public ReadOnly Property DayOfWeek As Integer
        Get
            Return CInt(Value.DayOfWeek) + 1
        End Get
    End Property

    Public Event DateClick As VB6DateEventHandler
    Public Event DateDblClick As VB6DateEventHandler
    Public Event SelChange As VB6SelChangeEventHandler

    Private _lastSelection As Date = Date.MinValue

    Protected Overrides Sub OnDateChanged(drevent As DateRangeEventArgs)
        MyBase.OnDateChanged(drevent)
        If _inicializando Then Return
        Dim cancel As Boolean = False
        RaiseEvent SelChange(drevent.Start, drevent.End, cancel)
        If cancel AndAlso _lastSelection <> Date.MinValue Then
            SetDate(_lastSelection)
        Else
            _lastSelection = drevent.Start
        End If
    End Sub

    Protected Overrides Sub OnDateSelected(drevent As DateRangeEventArgs)
        MyBase.OnDateSelected(drevent)
        RaiseEvent DateClick(drevent.Start)
    End Sub

    ''' <summary>A double click on a date raises DateDblClick (the calendar raises no DoubleClick).</summary>
    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Clicks = 2 AndAlso HitTest(e.Location).HitArea = HitArea.Date Then RaiseEvent DateDblClick(Value)
    End Sub
End Class

Public Delegate Sub VB6DateEventHandler(DateClicked As Date)
Public Delegate Sub VB6SelChangeEventHandler(StartDate As Date, EndDate As Date, ByRef Cancel As Boolean)

''' <summary>Where the VB6 form had an ActiveX or OLE control that has no .NET counterpart: an empty area.</summary>
Public Class VB6Placeholder
    Inherits Control
End Class

''' <summary>
''' VB6 WebBrowser: the page is not drawn here (no browser engine on this platform); Navigate raises BeforeNavigate2,
''' loads the page's text into Document and raises NavigateComplete2.
''' </summary>
<VB6Object("SHDocVw.WebBrowser")>
Public Class VB6WebBrowser
    Inherits Control

    Public Property Silent As Boolean
    Public Property RegisterAsDropTarget As Boolean

    ''' <summary>The text of the page loaded last.</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Document As String

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property LocationURL As String = ""

    Public Event BeforeNavigate2 As VB6BeforeNavigate2EventHandler
    Public Event NavigateComplete2 As VB6NavigateComplete2EventHandler
    Public Event ProgressChange As VB6ProgressChangeEventHandler

    Public Sub Navigate(url As String, Optional flags As Object = Nothing, Optional targetFrameName As Object = Nothing, Optional postData As Object = Nothing, Optional headers As Object = Nothing)
        Dim target As Object = url
        Dim cancel As Boolean = False
        RaiseEvent BeforeNavigate2(Me, target, flags, targetFrameName, postData, headers, cancel)
        If cancel Then Return
        Using client As New Net.WebClient()
            client.Encoding = System.Text.Encoding.UTF8
            _Document = client.DownloadString(CStr(target))
        End Using
        _LocationURL = CStr(target)
        RaiseEvent ProgressChange(1, 1)
        RaiseEvent NavigateComplete2(Me, target)
    End Sub

    Public Sub Navigate2(url As Object, Optional flags As Object = Nothing, Optional targetFrameName As Object = Nothing, Optional postData As Object = Nothing, Optional headers As Object = Nothing)
        Navigate(CStr(url), flags, targetFrameName, postData, headers)
    End Sub

    ''' <summary>The document loaded last: its text (there is no page object model here).</summary>
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property Document6 As Object
        Get
            Return Document
        End Get
    End Property
End Class

Public Delegate Sub VB6BeforeNavigate2EventHandler(pDisp As Object, ByRef URL As Object, ByRef Flags As Object, ByRef TargetFrameName As Object, ByRef PostData As Object, ByRef Headers As Object, ByRef Cancel As Boolean)
Public Delegate Sub VB6NavigateComplete2EventHandler(pDisp As Object, ByRef URL As Object)
Public Delegate Sub VB6ProgressChangeEventHandler(Progress As Integer, ProgressMax As Integer)

''' <summary>VB6 MaskEdBox (MSMask): a text box that takes what its Mask allows; ClipText is the text without the literals.</summary>
<VB6Object("MSMask.MaskEdBox")>
Public Class VB6MaskEdBox
    Inherits MaskedTextBox

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public ReadOnly Property ClipText As String
        Get
            Dim format As MaskFormat = TextMaskFormat
            Try
                TextMaskFormat = MaskFormat.ExcludePromptAndLiterals
                Return Text
            Finally
                TextMaskFormat = format
            End Try
        End Get
    End Property

    <DefaultValue(0), Category("Misc")>
    Public Property HelpContextID As Integer
End Class

''' <summary>VB6 PictureClip: one picture cut into Rows x Cols cells, each given by GraphicCell.</summary>
<VB6Object("PicClip.PictureClip")>
Public Class VB6PictureClip
    Inherits VB6Component

    Public Property Picture As Image
    Public Property Rows As Integer = 1
    Public Property Cols As Integer = 1

    ''' <summary>The cell index (0-based, row by row) of the picture.</summary>
    Public ReadOnly Property GraphicCell(index As Integer) As Image
        Get
            Dim w As Integer = Picture.Width \ Cols, h As Integer = Picture.Height \ Rows
            Dim cell As New Bitmap(w, h)
            Using g As Graphics = Graphics.FromImage(cell)
                g.DrawImage(Picture, New Rectangle(0, 0, w, h), New Rectangle((index Mod Cols) * w, (index \ Cols) * h, w, h), GraphicsUnit.Pixel)
            End Using
            Return cell
        End Get
    End Property
End Class

''' <summary>The VB6 extender of a control that the program adds by its ProgId: the added control is its Object.</summary>
<VB6Object("VB.VBControlExtender")>
Public Class VB6VBControlExtender
    Inherits Control

    Private _object As Object

    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property [Object] As Object
        Get
            Return _object
        End Get
        Set(value As Object)
            _object = value
            Dim c = TryCast(value, Control)
            If c IsNot Nothing Then
                c.Dock = DockStyle.Fill
                Controls.Add(c)
            End If
        End Set
    End Property
End Class
