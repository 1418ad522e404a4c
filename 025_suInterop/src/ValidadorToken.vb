' Checks a six-digit TOTP code derived from a shared key. The check runs against a time fetched
' from a web service, which gives a common clock across machines. If that fetch fails for any
' reason, the local UTC time is used instead.
Imports OtpSharp

Friend NotInheritable Class ValidadorToken
    Public Shared Function Valida(ByVal token As String, ByVal chave As String) As Boolean
        Dim bytes = System.Text.Encoding.UTF8.GetBytes(chave)
        ' Uses 60-second steps, SHA-1 and 6 digits; the key is the UTF-8 bytes of chave.
        Dim otp As New Totp(bytes, 60, OtpHashMode.Sha1, 6)
        Dim timeStamp = GetCurrentTimestamp()
        Dim result As Long
        ' The window of 5 steps on each side accepts codes from about 5 minutes before to 5
        ' minutes after the timestamp.
        Valida = otp.VerifyTotp(timeStamp, token, result, New VerificationWindow(5, 5))
    End Function

    Private Shared Function GetCurrentTimestamp() As DateTime
        Try
            Dim request = Net.WebRequest.Create("http://token.example/api/Token/GetCurrentTime")
            request.Credentials = New Net.NetworkCredential("token", "<SENHA>", "EXEMPLO")

            ' The buffer holds 22 bytes, and only a single Read fills it.
            Dim data = New Byte(21) {}
            Using response = request.GetResponse()
                Using dataStream = response.GetResponseStream()
                    dataStream.Read(data, 0, data.Length)
                End Using
            End Using

            Dim timeStr = System.Text.Encoding.UTF8.GetString(data)
            timeStr = timeStr.Replace("""", "")

            ' Quotes are stripped and the text is parsed with Brazilian date formatting; any parse
            ' or network error falls through to UtcNow.
            Return DateTime.Parse(timeStr, System.Globalization.CultureInfo.CreateSpecificCulture("pt-BR"))
        Catch ex As Exception
            Return DateTime.UtcNow
        End Try
    End Function
End Class
