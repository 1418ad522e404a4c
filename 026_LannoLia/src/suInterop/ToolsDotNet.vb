' Two small builders. SimpleDataSet assembles tables row by row through a current-table and
' current-row cursor and writes them to XML. SimpleMail collects message settings in properties
' and sends them over SMTP in Send.
Imports System.Data
Imports System.IO
Imports System.Net
Imports System.Net.Mail

Namespace suInterop
Friend Class SimpleDataSet

  Private ReadOnly _data As New DataSet("SimpleDataSet")
  ''' <summary>
  ''' The current table and row: AddTable sets the table and NewRow sets the row, and AddColumn,
  ''' GetValue and SetValue fail until they are set.
  ''' </summary>
  Private _table As DataTable
  Private _row As DataRow

  Public Sub AddTable(name As String)
    _table = _data.Tables.Add(name)
  End Sub

  Public Sub AddTable(table As DataTable)
    _data.Tables.Add(table)
    _table = table
  End Sub

  Public Sub AddColumn(name As String, typeName As String)
    ' typeName must resolve through Type.GetType, such as System.String or System.Int32.
    _table.Columns.Add(name, Type.GetType(typeName))
  End Sub

  Public Function ExtractTable() As DataTable
    ' Removes the current table from the data set so it can join another; _table still points to
    ' it afterward.
    _data.Tables.Remove(_table)
    Return _table
  End Function

  Public Sub NewRow()
    _row = _table.NewRow()
    ' The row joins the table at once, so SetValue writes straight into stored data.
    _table.Rows.Add(_row)
  End Sub

  Public Function GetValue(columnName As String) As Object
    Return _row(columnName)
  End Function

  Public Sub SetValue(columnName As String, value As Object)
    _row(columnName) = value
  End Sub

  Public Sub WriteXml(fileName As String)
    _data.WriteXml(fileName)
  End Sub

  Public Sub WriteXsd(fileName As String)
    _data.WriteXmlSchema(fileName)
  End Sub

End Class

Friend Class SimpleMail

  Private ReadOnly _attachments As New List(Of String)

  Public Property Authenticate As Boolean

  Public Property Bcc As String

  Public Property Body As String

  Public Property CC As String

  Public Property EnableSsl As Boolean

  Public Property From As String

  Public Property Host As String

  Public Property IsBodyHtml As Boolean

  Public Property Password As String

  Public Property Port As Integer

  Public Property Subject As String

  Public Property [To] As String

  Public Property UserName As String

  Public Sub AddAttachment(fileName As String)
    _attachments.Add(fileName)
  End Sub

  Public Sub Send()
    ' Subject and body are both encoded as ISO-8859-1.
    Dim msg As New MailMessage() With {
        .From = New MailAddress(From),
        .SubjectEncoding = Text.Encoding.GetEncoding("iso-8859-1"),
        .Subject = Subject,
        .IsBodyHtml = IsBodyHtml
        }

    msg.BodyEncoding = msg.SubjectEncoding
    msg.Body = Me.Body

    Using msg
      ' Each address string goes to the collection's Add, which accepts a comma-separated list.
      msg.To.Add([To])

      If Not String.IsNullOrEmpty(CC) Then
        msg.CC.Add(CC)
      End If

      If Not String.IsNullOrEmpty(Bcc) Then
        msg.Bcc.Add(Bcc)
      End If

      For Each file As String In _attachments
        msg.Attachments.Add(New Attachment(file, "application/octet-stream"))
      Next

      Dim cli As New SmtpClient(Host, Port)
      cli.EnableSsl = EnableSsl
      cli.DeliveryMethod = SmtpDeliveryMethod.Network

      Using cli
        If Authenticate Then
          cli.Credentials = New NetworkCredential(UserName, Password)
        End If

        cli.Send(msg)
      End Using
    End Using
  End Sub
End Class
End Namespace
