Option Explicit On

Imports System.Data

<Global.Microsoft.VisualBasic.ComClass(SimpleDataSet.ClassId, SimpleDataSet.InterfaceId, SimpleDataSet.EventsId)>
<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)>
Public Class SimpleDataSet

#Region "Guids COM"

    ' Estes GUIDs fornecem a identidade COM para essa classe 
    ' e interfaces COM. Se você precisar alterá-los, gere novos. 
    ' Lembre-se de que cadeias de caracteres em GUIDs usam maiúsculas e minúsculas.
    Public Const ClassId As String = "1ed0fca5-da81-4c12-be89-9ce2bebbda66"
    Public Const InterfaceId As String = "e3227f67-5a84-4fa7-93ca-005f4a3fcf0c"
    Public Const EventsId As String = "ac3feeb7-fb2a-4ae7-b017-c6f34031ded4"

#End Region

    ReadOnly _data As New DataSet("SimpleDataSet")

    Dim _table As DataTable
    Dim _row As DataRow

    Public Sub AddTable(ByVal name As String)
        _table = _data.Tables.Add(name)
    End Sub

    Public Sub AddColumn(ByVal name As String, ByVal typeName As String)
        _table.Columns.Add(name, Type.GetType(typeName))
    End Sub

    Public Sub NewRow()
        _row = _table.NewRow()
        _table.Rows.Add(_row)
    End Sub

    Public Function GetValue(ByVal columnName As String) As Object
        Return _row(columnName)
    End Function

    Public Sub SetValue(ByVal columnName As String, ByVal value As Object)
        _row(columnName) = value
    End Sub

    Public Sub WriteXml(ByVal fileName As String)
        _data.WriteXml(fileName)
    End Sub

    Public Sub WriteXsd(ByVal fileName As String)
        _data.WriteXmlSchema(fileName)
    End Sub

End Class
