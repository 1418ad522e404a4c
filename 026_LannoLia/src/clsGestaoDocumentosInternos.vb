' Shared helpers behind the document-service calls. zzzCriaWebClient builds an HTTP client, with
' an OpenID Connect bearer token unless the provider setting is 2. zzzInicializaMultiPart picks a
' boundary and sets the multipart Content-Type, zzzAddFormData and zzzFinalizaMultiPart write the
' parts into a StringBuilder, and zzzPost sends that text and decodes the reply. A reply is read
' either by zzzDadosUsuario, which deserializes a user, or by zzzPreencheRetorno, which copies
' string pairs into a container. zzzTrataErro turns any exception into an "Erro" field and returns
' False, so callers can return its result directly.
Imports System.IO
Imports System.Net
Imports System.Collections.Specialized
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class clsGestaoDocumentos

    ''' <summary>
    ''' Takes the part value from the field of the same name in parData, so the part name and the
    ''' container field name are always the same.
    ''' </summary>
    Private Shared Sub zzzAddFormData(ByVal parSB As StringBuilder, ByVal parBoundary As String, ByVal parData As clsContainer, ByVal parName As String)
        zzzAddFormData(parSB, parBoundary, parName, parData.Fields(parName).AsString)
    End Sub

    ''' <summary>
    ''' Writes one text part: the delimiter line, a header naming the field, a blank line, then the
    ''' value and a line break. It must follow zzzInicializaMultiPart so that parBoundary matches
    ''' the Content-Type header, and the caller closes the body with zzzFinalizaMultiPart.
    ''' </summary>
    Private Shared Sub zzzAddFormData(ByVal parSB As StringBuilder, ByVal parBoundary As String, ByVal parName As String, ByVal parValor As String)
        parSB.Append("--").AppendLine(parBoundary)
        parSB.Append("Content-Disposition: form-data; name=""").Append(parName).AppendLine("""")
        parSB.AppendLine()
        parSB.AppendLine(parValor)
    End Sub

    Private Shared Function zzzCriaWebClient() As WebClient
        Dim mWebClient As WebClient = supCriaWebClient()
        Try
            ' Provider 2 gets the client just as supCriaWebClient made it, with no token request
            ' and no tenant headers.
            If ProvedorInterno = 2 Then
                Return mWebClient
            End If

            ' Password grant: each credential comes from a stored property, with a default used
            ' when the property is unset.
            Dim mParameters As New NameValueCollection()
            mParameters.Add("client_id", supRetornaPropriedade("ClienteAuth", "YOUR_CLIENT_ID"))
            mParameters.Add("grant_type", "password")
            mParameters.Add("username", supRetornaPropriedade("UsuarioAuth", "administrador"))
            mParameters.Add("password", supRetornaPropriedade("SenhaAuth", "YOUR_PASSWORD"))
            mParameters.Add("client_secret", supRetornaPropriedade("SegredoAuth", "YOUR_CLIENT_SECRET"))
            ' This header is only for the token request; multipart callers later overwrite it
            ' through zzzInicializaMultiPart.
            mWebClient.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"

            Dim mServidor As String = supRetornaPropriedade("ServidorAuth", "http://auth-server.example:8081")
            ' The token endpoint sits in a realm named after the municipality setting.
            Dim mEndereco As String = String.Format("{0}/auth/realms/{1}/protocol/openid-connect/token", mServidor, Municipio)
            Dim mRetorno As Byte() = mWebClient.UploadValues(mEndereco, "POST", mParameters)
            ' Pulls the token out with a regex instead of parsing the JSON. If the reply has no
            ' access_token key, Groups(1).Value is empty and the header below carries "Bearer "
            ' with nothing after it.
            Dim mAccessToken As String = System.Text.RegularExpressions.Regex.Match(mWebClient.Encoding.GetString(mRetorno), """access_token""\s?:\s?""(.*?)""").Groups(1).Value
            mWebClient.Headers.Add(HttpRequestHeader.Authorization, "Bearer " & mAccessToken)
            ' Tenant headers use the same property-backed values that also shape the provider-2
            ' address in EnderecoGD.
            mWebClient.Headers.Add("X-Tenant-Municipio", Municipio)
            mWebClient.Headers.Add("X-Tenant-Entidade", Entidade)
            Return mWebClient
        Catch
            ' The caller never receives a client whose token request failed, so it is disposed
            ' here before the exception goes on.
            mWebClient.Dispose()
            Throw
        End Try
    End Function

    Private Shared Function zzzDadosUsuario(ByVal parJSON As String, ByVal parRetorno As clsContainer) As Boolean
        Dim mConversao As DadosUsuarioGD = Newtonsoft.Json.JsonConvert.DeserializeObject(Of DadosUsuarioGD)(parJSON)
        If mConversao.usuario Is Nothing Then Return False
        parRetorno.Fields("usuario_token_entrada").AsString = mConversao.usuario.usuario_token_entrada
        Return True
    End Function

    Private Shared Sub zzzFinalizaMultiPart(ByVal parPacote As StringBuilder, ByVal parBoundary As String)
        ' The closing delimiter ends with two hyphens and has no line break after it.
        parPacote.Append("--").Append(parBoundary).Append("--")
    End Sub

    Private Shared Function zzzInicializaMultiPart(ByVal parClient As WebClient) As String
        ' The boundary ends in the current tick count in hex, so ticks of 255 give
        ' "...Boundaryff"; it therefore changes between calls.
        Dim mBoundary As String = "----LannoLiaBoundary" & Now.Ticks.ToString("x")
        parClient.Headers(HttpRequestHeader.ContentType) = "multipart/form-data; boundary=" + mBoundary
        Return mBoundary
    End Function

    Private Shared Function zzzPost(ByVal parClient As WebClient, ByVal parEndereco As String, ByVal parDados As StringBuilder) As String
        Dim mEncoding As Encoding = parClient.Encoding
        ' Body and reply both use the client's Encoding, so callers that set UTF8 before posting
        ' get UTF-8 in both directions.
        Dim mArr As Byte() = mEncoding.GetBytes(parDados.ToString)
        Dim mRetorno As Byte() = parClient.UploadData(parEndereco, "POST", mArr)
        Return mEncoding.GetString(mRetorno)
    End Function

    Private Shared Sub zzzPreencheRetorno(ByVal parJSON As String, ByVal parRetorno As clsContainer)
        ' Matches every "key":"value" pair whose value is quoted, anywhere in the text and in
        ' nested objects too, so the result is flat. Numbers, booleans and nulls are skipped, and
        ' escape sequences stay as written. Example: {"id":"12","n":3} sets only id to 12. A later
        ' duplicate key overwrites the earlier one.
        For Each mMatch As Match In Regex.Matches(parJSON, """((?:[^""\\]|\\.)*)""\s?:\s?""((?:[^""\\]|\\.)*)""")
            Dim mField As String = mMatch.Groups(1).Value
            If Not String.IsNullOrEmpty(mField) Then
                parRetorno.Fields(mField).AsString = mMatch.Groups(2).Value
            End If
        Next
    End Sub

    Private Shared Function zzzTrataErro(ByVal parException As Exception, ByVal parRetorno As clsContainer) As Boolean
        Dim mMessage As New StringBuilder(parException.Message)
        If TypeOf parException Is WebException Then
            ' Only failures that produced an HTTP response add the server's status code and body;
            ' other WebException kinds keep just the exception message.
            Dim mResponse As HttpWebResponse = TryCast(DirectCast(parException, WebException).Response, HttpWebResponse)
            If mResponse IsNot Nothing Then
                mMessage.AppendLine()
                mMessage.AppendLine("Mensagem do servidor:")
                mMessage.Append("código :")
                mMessage.Append(CInt(mResponse.StatusCode))
                mMessage.AppendLine()
                mMessage.Append("mensagem :")
                Using mReader = New StreamReader(mResponse.GetResponseStream())
                    mMessage.Append(mReader.ReadToEnd())
                End Using
            End If
        End If
        ' Always returns False, so callers can return this result to report failure.
        parRetorno.Fields("Erro").AsString = mMessage.ToString
        Return False
    End Function

    Private Shared Function zzzTrataNomeArquivo(ByVal parNomeArquivo As String) As String
        ' Each invalid file-name character becomes a split point and so is replaced by an
        ' underscore before supRetiraAcentuacao runs. For example "a/b:c.pdf" becomes "a_b_c.pdf",
        ' and "a::b" becomes "a__b".
        Return supRetiraAcentuacao(String.Join("_", parNomeArquivo.Split(System.IO.Path.GetInvalidFileNameChars)))
    End Function

End Class
