' The small types that the VB6 controls exchange: data formats and values of bound controls, drag-and-drop data,
' event information of ActiveX containers, resize options of the Threed controls, the file system's folders.
Imports System.ComponentModel
Imports System.Windows.Forms

''' <summary>VB6 StdDataFormat: how a bound control shows its field (Format is a VB6 Format string).</summary>
<VB6Object("StdFormat.StdDataFormat")>
Public Class VB6StdDataFormat
    Public Property Format As String = ""
    Public Property FirstDayOfWeek As FirstDayOfWeek = FirstDayOfWeek.Sunday
    Public Property FirstWeekOfYear As FirstWeekOfYear = FirstWeekOfYear.Jan1

    Public Event Format6 As VB6StdDataFormatEventHandler

    ''' <summary>The value as the control shows it.</summary>
    Public Function FormatValue(value As Object) As String
        Dim data As New VB6StdDataValue(value)
        RaiseEvent Format6(data)
        If String.IsNullOrEmpty(Format) Then Return VB6Support.FixNullString6(data.Value)
        Return VB6Methods.Format6(data.Value, Format, FirstDayOfWeek, FirstWeekOfYear)
    End Function
End Class

<VB6Object("StdFormat.StdDataValue")>
Public Class VB6StdDataValue
    Public Sub New(value As Object)
        Me.Value = value
    End Sub

    Public Property Value As Object
End Class

''' <summary>VB6 DataBindings of a control: the properties bound to fields of its data source, by property name.</summary>
<VB6Object("StdFormat.DataBindings")>
Public Class VB6DataBindings
    Inherits StringDictionary(Of String)
End Class

''' <summary>VB6 DataMembers of a data source class: the names it offers.</summary>
<VB6Object("VB.DataMembers")>
Public Class VB6DataMembers
    Inherits List(Of String)
End Class

''' <summary>VB6 DataObject of OLE drag and drop, over a .NET DataObject.</summary>
<VB6Object("VB.DataObject")>
Public Class VB6DataObject
    Public Sub New(data As IDataObject)
        Me.Data = data
    End Sub

    Public Property Data As IDataObject

    Public Function GetData(format As Object) As Object
        Return Data.GetData(CStr(format))
    End Function

    Public Sub SetData(value As Object, format As Object)
        Data.SetData(CStr(format), value)
    End Sub

    Public Sub Clear()
        Data = New DataObject()
    End Sub
End Class

''' <summary>An ActiveX container's event: its name and arguments.</summary>
<VB6Object("VBRUN.EventInfo")>
Public Class VB6EventInfo
    Public Sub New(name As String, parameters As Object())
        Me.Name = name
        Me.Parameters = parameters
    End Sub

    Public ReadOnly Property Name As String
    Public ReadOnly Property Parameters As Object()
End Class

Public Class VB6NotifyEventArgs
    Inherits EventArgs

    Public Sub New(notify As Boolean)
        Me.Notify = notify
    End Sub

    Public Property Notify As Boolean
End Class

Public Class BoundPropertyChangedEventArgs
    Inherits EventArgs

    Public Sub New(propertyName As String)
        Me.PropertyName = propertyName
    End Sub

    Public ReadOnly Property PropertyName As String
End Class

''' <summary>How a Threed panel resizes the controls it holds.</summary>
Public Class VB6SSResizeOptions
    Public Property ResizeChildren As Boolean
    Public Property ResizeFonts As Boolean
End Class

Public Delegate Function VB6WindowsSubclassWndProc(hWnd As Integer, msg As Integer, wParam As Integer, lParam As Integer) As Integer

