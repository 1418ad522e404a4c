' Builds and sends one SMTP message from properties set one by one, which suits COM clients that
' cannot call constructors with arguments. The caller sets the properties, queues attachment paths
' with AddAttachment, then calls Send. Send creates and disposes the message and client on every
' call. No exception is caught inside Send, so errors from address parsing, missing attachment
' files or the SMTP server go straight to the caller.
Option Explicit On

Imports System.Net.Mail

<System.Runtime.InteropServices.ClassInterface(System.Runtime.InteropServices.ClassInterfaceType.None)> _
<Global.Microsoft.VisualBasic.ComClass(SimpleMail.ClassId, SimpleMail.InterfaceId, SimpleMail.EventsId)> _
Public Class SimpleMail

#Region "Guids COM"

    ' Estes GUIDs fornecem a identidade COM para essa classe 
    ' e interfaces COM. Se você precisar alterá-los, gere novos. 
    ' Lembre-se de que cadeias de caracteres em GUIDs usam maiúsculas e minúsculas.
    Public Const ClassId As String = "0c3bbf9f-cc62-4e8e-9c62-025fd12c266e"
    Public Const InterfaceId As String = "ea7f06ec-cea0-452c-aaec-a5fafde95583"
    Public Const EventsId As String = "8b35f784-24c3-4493-aa2a-25a7b7025fb5"

#End Region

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

    ''' <summary>
    ''' Attachment paths are only ever added, never removed or cleared, so every file queued on this
    ''' object is attached again on each later Send.
    ''' </summary>
    Private ReadOnly _attachments As New List(Of String)

    Public Sub AddAttachment(ByVal fileName As String)
        _attachments.Add(fileName)
    End Sub

    Public Sub Send()
        Using mensagem As New MailMessage()
            mensagem.From = New System.Net.Mail.MailAddress([From])
            ' Subject and body share ISO-8859-1, so characters outside that set cannot be
            ' represented in either one.
            mensagem.SubjectEncoding = System.Text.Encoding.GetEncoding("iso-8859-1")
            mensagem.Subject = [Subject]
            mensagem.IsBodyHtml = IsBodyHtml
            mensagem.BodyEncoding = mensagem.SubjectEncoding
            mensagem.Body = [Body]

            ' To is always added, unlike CC and Bcc, so an empty or invalid To makes Send throw.
            ' The string may contain several comma-separated addresses.
            mensagem.[To].Add([To])

            If Not String.IsNullOrEmpty(CC) Then mensagem.CC.Add(CC)
            If Not String.IsNullOrEmpty(Bcc) Then mensagem.Bcc.Add(Bcc)

            Dim anexo As String
            For Each anexo In _attachments
                ' Every file is sent as application/octet-stream whatever its real type, and the
                ' file is opened when the attachment is created.
                mensagem.Attachments.Add(New Attachment(anexo, "application/octet-stream"))
            Next

            Using smtp As New SmtpClient(Host, Port)
                smtp.EnableSsl = EnableSsl
                smtp.DeliveryMethod = SmtpDeliveryMethod.Network

                ' Credentials are set only when Authenticate is True; otherwise UserName and
                ' Password are ignored.
                If Authenticate Then smtp.Credentials = New System.Net.NetworkCredential(UserName, Password)
                smtp.Send(mensagem)
            End Using
        End Using
    End Sub

End Class
