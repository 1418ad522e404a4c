' Public operations of the document-management integration: cancelling, publishing and fetching
' documents, registering users, listing sectors, subjects and modules, reading signature status
' and counting notifications. Settings are read through supRetornaPropriedade on every access.
' They decide whether the integration is on, which provider is used (2 or anything else) and the
' base address, and the provider changes both the paths and the bodies sent. Each call opens a
' client from zzzCriaWebClient, builds a multipart or plain request, and turns the reply into a
' clsContainer. The Boolean methods report failure by returning False with the message in "Erro",
' while the list methods let exceptions escape.
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json
Imports VBLibrary

Partial Public Class clsGestaoDocumentos

    ''' <summary>
    ''' Off unless the IntegradoGD setting is stored. While it is off, Cancela, both Obtem overloads
    ''' and Publica return True without contacting the server.
    ''' </summary>
    Public ReadOnly Property Integrado As Boolean
        Get
            Return supRetornaPropriedade("IntegradoGD", False)
        End Get
    End Property

    ''' <summary>
    ''' True only when integration is on and the provider is 2. Status and TotalNofificacoes depend
    ''' on this, and PublicaRelatorio makes the same check itself.
    ''' </summary>
    Friend ReadOnly Property IntegradoPD As Boolean
        Get
            Return Integrado AndAlso Provedor = 2
        End Get
    End Property

    Public ReadOnly Property Provedor As Integer
        Get
            Return ProvedorInterno
        End Get
    End Property

    ''' <summary>
    ''' Shared so that the shared zzzCriaWebClient can read it; it is 0 when the setting is absent.
    ''' </summary>
    Private Shared ReadOnly Property ProvedorInterno As Integer
        Get
            Return supRetornaPropriedade("ProvedorGD", 0)
        End Get
    End Property

    ''' <summary>
    ''' Base address plus a provider-specific suffix. For provider 2, a server value S with tenant m
    ''' and entity e gives S/api/m/e; any other provider gets one fixed documents path.
    ''' </summary>
    Private ReadOnly Property EnderecoGD As String
        Get
            Dim mEnderecoGD As String = supRetornaPropriedade("ServidorGD", "http://gd-server.example:9195")
            If Provedor = 2 Then
                Return mEnderecoGD + String.Format("/api/{0}/{1}", Municipio, Entidade)
            Else
                Return mEnderecoGD + "/GestaoDocumentos/api/documentos"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Read fresh from stored settings on every access, like the properties below it; with the
    ''' empty default, the value is sent empty when the setting is unset.
    ''' </summary>
    Private Shared ReadOnly Property CategoriaAssunto As String
        Get
            Return supRetornaPropriedade("CategoriaAssuntoGD", "")
        End Get
    End Property

    Private Shared ReadOnly Property EmailUsuario As String
        Get
            Return supRetornaPropriedade("EmailUsuario", "")
        End Get
    End Property

    Private Shared ReadOnly Property Entidade As String
        Get
            Return supRetornaPropriedade("EntidadeTenant", "pm")
        End Get
    End Property

    Private Shared ReadOnly Property Municipio As String
        Get
            Return supRetornaPropriedade("MunicipioTenant", "cidadeexemplo")
        End Get
    End Property

    Private Shared ReadOnly Property TokenAdministrador As String
        Get
            Return supRetornaPropriedade("TokenAdministradorGD", "")
        End Get
    End Property

    Private Shared ReadOnly Property TokenUsuario As String
        Get
            Return supRetornaPropriedade("TokenUsuarioGD", "")
        End Get
    End Property

    ''' <summary>
    ''' Returns True when integration is off or the server accepts the request; otherwise it returns
    ''' False with the message in the Erro field of parRetorno.
    ''' </summary>
    Public Function Cancela(ByVal parDocumento As String, ByVal parRetorno As clsContainer) As Boolean
        Try
            If Not Integrado Then Return True
            Using mClient As WebClient = zzzCriaWebClient()
                Dim mEnderecoRequest As String = EnderecoGD + "/cancelar"
                Dim mPacote As New StringBuilder
                ' Provider 2 takes the document hash in a multipart body with fixed flags. Other
                ' providers take the document as the last path segment and receive an empty body
                ' under the form-urlencoded header set by zzzCriaWebClient.
                If Provedor = 2 Then
                    Dim mBoundary As String = zzzInicializaMultiPart(mClient)
                    zzzAddFormData(mPacote, mBoundary, "hashPai", parDocumento)
                    zzzAddFormData(mPacote, mBoundary, "idIntegracao", "0")
                    zzzAddFormData(mPacote, mBoundary, "origemUsuarioEmail", EmailUsuario)
                    zzzAddFormData(mPacote, mBoundary, "idDocumento", "7")
                    zzzAddFormData(mPacote, mBoundary, "marcarResolvido", "1")
                    zzzAddFormData(mPacote, mBoundary, "naoAcompanhar", "1")
                    zzzAddFormData(mPacote, mBoundary, "marcarResolvidoTodos", "1")
                    zzzFinalizaMultiPart(mPacote, mBoundary)
                Else
                    mEnderecoRequest += "/" + parDocumento
                End If
                ' The reply is ignored; only an exception marks failure.
                zzzPost(mClient, mEnderecoRequest, mPacote)
            End Using
            Return True
        Catch ex As Exception
            Return zzzTrataErro(ex, parRetorno)
        End Try
    End Function

    ''' <summary>
    ''' Looks up a user by e-mail. Any WebException, including a not-found status, gives False with
    ''' nothing written, while other exceptions reach the caller. On success the user's entry token
    ''' goes into usuario_token_entrada.
    ''' </summary>
    Friend Function DadosUsuario(ByVal parEmail As String, ByVal parRetorno As clsContainer) As Boolean
        Dim mResponse As String
        Using mClient As WebClient = zzzCriaWebClient()
            ' Set before the request so that DownloadString decodes the reply as UTF-8.
            mClient.Encoding = Encoding.UTF8
            Try
                mResponse = mClient.DownloadString(EnderecoGD + "/dadosUsuario/" + parEmail)
            Catch ex As WebException
                Return False
            End Try
        End Using
        Return zzzDadosUsuario(mResponse, parRetorno)
    End Function

    Public Function GravaUsuario(ByVal parDados As clsContainer, ByVal parRetorno As clsContainer) As Boolean
        Try
            ' A user who is already registered counts as success, and the lookup has already
            ' filled the token in parRetorno.
            If DadosUsuario(parDados.Fields("email").AsString, parRetorno) Then Return True
            ' These writes change the caller's container. The new user is created under the
            ' administrator token, with profile 3 and notifications on.
            parDados.Fields("usuarioTokenEntrada").AsString = TokenAdministrador
            parDados.Fields("perfil").AsString = "3"
            parDados.Fields("notifica").AsString = "1"
            Dim mResponse As String
            Using mClient As WebClient = zzzCriaWebClient()
                mClient.Encoding = Encoding.UTF8
                Dim mEndereco As String = EnderecoGD + "/usuario"
                Dim mBoundary As String = zzzInicializaMultiPart(mClient)
                Dim mPacote As New StringBuilder
                ' Eight parts in this order, each value read from the same-named field in
                ' parDados.
                zzzAddFormData(mPacote, mBoundary, parDados, "usuarioTokenEntrada")
                zzzAddFormData(mPacote, mBoundary, parDados, "nome")
                zzzAddFormData(mPacote, mBoundary, parDados, "email")
                zzzAddFormData(mPacote, mBoundary, parDados, "idSetor")
                zzzAddFormData(mPacote, mBoundary, parDados, "perfil")
                zzzAddFormData(mPacote, mBoundary, parDados, "funcao")
                zzzAddFormData(mPacote, mBoundary, parDados, "notifica")
                zzzAddFormData(mPacote, mBoundary, parDados, "cpfCnpj")
                zzzFinalizaMultiPart(mPacote, mBoundary)
                mResponse = zzzPost(mClient, mEndereco, mPacote)
            End Using
            ' The creation reply is parsed like the lookup reply, so a reply without a usuario
            ' object returns False and leaves no Erro message.
            Return zzzDadosUsuario(mResponse, parRetorno)
        Catch ex As Exception
            Return zzzTrataErro(ex, parRetorno)
        End Try
    End Function

    ''' <summary>
    ''' No error handling here: network and JSON errors go to the caller. Returns one row per
    ''' sector, ordered by sector name.
    ''' </summary>
    Public Function ListaSetor() As clsContainer
        Dim mResponse As String
        Using mClient As WebClient = zzzCriaWebClient()
            mClient.Encoding = Encoding.UTF8
            mResponse = mClient.DownloadString(EnderecoGD + "/listarSetor")
        End Using
        Dim mConversao As List(Of SetorGD) = JsonConvert.DeserializeObject(Of List(Of SetorGD))(mResponse)
        Dim mRetorno As New clsContainer
        mRetorno.AddField("id_setor", enuContainerDataType.enuLong)
        mRetorno.AddField("setor", enuContainerDataType.enuString)
        For Each mItem As SetorGD In mConversao
            ' Insert adds the row that the next field writes fill.
            mRetorno.Insert()
            mRetorno.Fields("id_setor").AsInteger = mItem.id_setor
            mRetorno.Fields("setor").AsString = mItem.setor
        Next
        mRetorno.OrderBy("setor")
        Return mRetorno
    End Function

    ''' <summary>
    ''' Asks the subject search for all subjects of the configured category by leaving every other
    ''' filter blank. Rows keep the server's order, and the cursor is left on the first row.
    ''' </summary>
    Public Function ListaAssunto() As clsContainer
        Dim mResponse As String
        Using mClient As WebClient = zzzCriaWebClient()
            mClient.Encoding = Encoding.UTF8
            Dim mEndereco As String = EnderecoGD + "/buscarAssunto"
            Dim mBoundary As String = zzzInicializaMultiPart(mClient)
            Dim mPacote As New StringBuilder
            zzzAddFormData(mPacote, mBoundary, "idTaxonomia", "")
            zzzAddFormData(mPacote, mBoundary, "idDocumento", CategoriaAssunto)
            zzzAddFormData(mPacote, mBoundary, "idAssunto", "")
            zzzAddFormData(mPacote, mBoundary, "assunto", "")
            zzzFinalizaMultiPart(mPacote, mBoundary)
            mResponse = zzzPost(mClient, mEndereco, mPacote)
        End Using
        Dim mConversao As List(Of AssuntoGD) = JsonConvert.DeserializeObject(Of List(Of AssuntoGD))(mResponse)
        Dim mRetorno As New clsContainer
        mRetorno.AddField("id_assunto", enuContainerDataType.enuLong)
        mRetorno.AddField("assunto", enuContainerDataType.enuString)
        For Each mItem As AssuntoGD In mConversao
            mRetorno.Insert()
            mRetorno.Fields("id_assunto").AsInteger = mItem.id_assunto
            mRetorno.Fields("assunto").AsString = mItem.assunto
        Next
        mRetorno.MoveFirst()
        Return mRetorno
    End Function

    ''' <summary>
    ''' Returns the modules from the reply's detail array, ordered by documento. A reply without
    ''' detail makes the loop throw to the caller, since nothing here catches it.
    ''' </summary>
    Public Function ListaModulos() As clsContainer
        Dim mResponse As String
        Using mClient As WebClient = zzzCriaWebClient()
            mClient.Encoding = Encoding.UTF8
            mResponse = mClient.DownloadString(EnderecoGD + "/modulos")
        End Using
        Dim mConversao As ModulosGD = JsonConvert.DeserializeObject(Of ModulosGD)(mResponse)
        Dim mRetorno As New clsContainer
        mRetorno.AddField("id_documento", enuContainerDataType.enuString)
        mRetorno.AddField("grupo", enuContainerDataType.enuString)
        mRetorno.AddField("documento", enuContainerDataType.enuString)
        For Each mItem As ModulosGD.ModuloGD In mConversao.detail
            mRetorno.Insert()
            mRetorno.Fields("id_documento").AsString = mItem.id_documento
            mRetorno.Fields("grupo").AsString = mItem.grupo
            mRetorno.Fields("documento").AsString = mItem.documento
        Next
        mRetorno.OrderBy("documento")
        Return mRetorno
    End Function

    ''' <summary>
    ''' Looks up a document by type, number, year and subject taken from parDados, then copies each
    ''' quoted string pair of the reply into parRetorno.
    ''' </summary>
    Public Function Obtem(ByVal parDados As clsContainer, ByVal parRetorno As clsContainer) As Boolean
        Try
            If Not Integrado Then Return True
            Dim mResponse As String
            Using mClient As WebClient = zzzCriaWebClient()
                Dim mEndereco As String = EnderecoGD + "/documento/obter"
                Dim mBoundary As String = zzzInicializaMultiPart(mClient)
                Dim mPacote As New StringBuilder
                zzzAddFormData(mPacote, mBoundary, parDados, "id_documento")
                zzzAddFormData(mPacote, mBoundary, parDados, "num")
                zzzAddFormData(mPacote, mBoundary, parDados, "ano")
                zzzAddFormData(mPacote, mBoundary, parDados, "id_assunto")
                zzzFinalizaMultiPart(mPacote, mBoundary)
                mResponse = zzzPost(mClient, mEndereco, mPacote)
            End Using
            zzzPreencheRetorno(mResponse, parRetorno)
            Return True
        Catch ex As Exception
            Return zzzTrataErro(ex, parRetorno)
        End Try
    End Function

    ''' <summary>
    ''' Fills parRetorno the same way as the other overload, but addresses the document by an
    ''' identifier in the path and uses a GET.
    ''' </summary>
    Public Function Obtem(ByVal parDocumento As String, ByVal parRetorno As clsContainer) As Boolean
        Try
            If Not Integrado Then Return True
            Using mClient As WebClient = zzzCriaWebClient()
                Dim mEnderecoRequest As String = EnderecoGD + "/obter/" + parDocumento
                zzzPreencheRetorno(mClient.DownloadString(mEnderecoRequest), parRetorno)
            End Using
            Return True
        Catch ex As Exception
            Return zzzTrataErro(ex, parRetorno)
        End Try
    End Function

    ''' <summary>
    ''' Sends parDados as a JSON part and the file as a second part. Provider 2 posts to /documento
    ''' and others to /upload. A missing file is reported like any other failure, with False
    ''' returned and Erro filled.
    ''' </summary>
    Public Function Publica(ByVal parArquivo As String, ByVal parDados As clsContainer, ByVal parRetorno As clsContainer) As Boolean
        Try
            If Not Integrado Then Return True
            If Not File.Exists(parArquivo) Then
                Throw New FileNotFoundException("Não foi possivel acessar o arquivo especificado", parArquivo)
            End If
            If Provedor = 2 Then
                ' Written into the caller's container before it is serialised, so ToJSON includes
                ' them; id_integracao gets a new GUID on every call.
                parDados.Fields("id_assunto").AsString = CategoriaAssunto
                parDados.Fields("id_integracao").AsString = supGeraGUID()
                parDados.Fields("email_emitente").AsString = EmailUsuario
            End If
            Dim mArquivoBinario As Byte() = File.ReadAllBytes(parArquivo)
            Dim mResponse As String
            Using mClient As WebClient = zzzCriaWebClient()
                Dim mEndereco As String = EnderecoGD + If(Provedor = 2, "/documento", "/upload")
                Dim mBoundary As String = zzzInicializaMultiPart(mClient)
                Dim mPacote As New StringBuilder
                ' These parts are written by hand because each needs its own Content-Type header,
                ' which zzzAddFormData does not write.
                mPacote.Append("--").AppendLine(mBoundary)
                mPacote.Append("Content-Disposition: form-data; name=""dados""").AppendLine()
                mPacote.Append("Content-Type: application/json").AppendLine()
                mPacote.AppendLine()
                mPacote.AppendLine(parDados.ToJSON)
                mPacote.Append("--").AppendLine(mBoundary)
                mPacote.Append("Content-Disposition: form-data; name=""documento""; filename=""").Append(parArquivo).Append("""").AppendLine()
                mPacote.Append("Content-Type: application/octet-stream").AppendLine()
                mPacote.AppendLine()
                ' The file bytes are turned into text with the client's Encoding so they can join
                ' the StringBuilder; zzzPost turns the text back into bytes with that same
                ' Encoding.
                mPacote.Append(mClient.Encoding.GetString(mArquivoBinario))
                mPacote.AppendLine()
                mPacote.Append("--").Append(mBoundary).Append("--")
                mResponse = zzzPost(mClient, mEndereco, mPacote)
            End Using
            ' A reply containing "{" is read as JSON string pairs, and any other reply is stored
            ' whole as the new document id. InStr is 1-based, so 0 means not found.
            If InStr(mResponse, "{") > 0 Then
                zzzPreencheRetorno(mResponse, parRetorno)
            Else
                parRetorno.Fields("id").AsString = mResponse
            End If
            Return True
        Catch ex As Exception
            Return zzzTrataErro(ex, parRetorno)
        End Try
    End Function

    ''' <summary>
    ''' Sends a report for electronic signature and shows the outcome in a message box. It does
    ''' nothing unless provider 2 is integrated and at least one signer is given, and errors go to
    ''' supTrataErro instead of a return value.
    ''' </summary>
    Friend Sub PublicaRelatorio(ByVal parArquivo As String, ByVal parParametrosRelatorio As clsParametrosRelatorio, ByVal parAssinantes As clsContainer)
        Try
            If Not Integrado OrElse Provedor <> 2 Then Return
            If parAssinantes.Count = 0 Then Return
            Dim mAssinantes As New clsContainer
            ' After the loop, parAssinantes is left positioned past its last row.
            parAssinantes.MoveFirst()
            While Not parAssinantes.EOF
                mAssinantes.Insert()
                mAssinantes.Fields("tipo").AsString = "I"
                mAssinantes.Fields("cpf").AsString = VB6Methods.Format6(parAssinantes.Fields("cpf").AsString, "00000000000", 0, 0)
                mAssinantes.Fields("nome").AsString = parAssinantes.Fields("nome").AsString
                mAssinantes.Fields("email").AsString = parAssinantes.Fields("email").AsString
                parAssinantes.MoveNext()
            End While
            Dim mDados As New clsContainer
            ' Read with empty defaults, unlike the Municipio and Entidade properties, so an unset
            ' tenant is sent empty in this request.
            mDados.Fields("municipio").AsString = supRetornaPropriedade("MunicipioTenant", "")
            mDados.Fields("entidade").AsString = supRetornaPropriedade("EntidadeTenant", "")
            mDados.Fields("orgao").AsString = ""
            mDados.Fields("unidade_orcamentaria").AsString = ""
            mDados.Fields("unidade_executora").AsString = ""
            mDados.Fields("nome_documento").AsString = zzzTrataNomeArquivo(parParametrosRelatorio.nmRelatorio + ".pdf")
            mDados.Fields("numero_documento").AsString = ""
            ' The current calendar year is used as the exercise year.
            mDados.Fields("exercicio").AsString = Year(Now)
            mDados.Fields("tipo_documento").AsString = parParametrosRelatorio.tpDocumentoGD
            ' The signer list is nested inside the data that Publica sends as the dados part.
            mDados.Fields("assinantes").AsContainer = mAssinantes
            Dim mRetorno As New clsContainer
            ' Publica checks integration and the file again, and on failure it fills Erro in
            ' mRetorno for the message below.
            If Publica(parArquivo, mDados, mRetorno) Then
                supSMsgBox("O documento foi enviado para assinatura eletrônica com sucesso.", MsgBoxStyle.Information)
            Else
                supSMsgBox("Não foi possível enviar o documento para assinatura eletrônica." + Environment.NewLine + Environment.NewLine + mRetorno.Fields("Erro").AsString, MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            supTrataErro(Err, "")
        End Try
    End Sub

    ''' <summary>
    ''' Appends rows to parRetorno without clearing it. When the reply has a document URL, the first
    ''' row carries that URL with blank signer fields, and then each signer adds a row that repeats
    ''' the URL. For example, a URL and two signers give three rows.
    ''' </summary>
    Public Function Status(ByVal parDocumento As String, ByVal parRetorno As clsContainer) As Boolean
        Try
            If Not IntegradoPD Then Return True
            ' Status requests are addressed by the current user's token, so without one the call
            ' stops here, with the message in Erro and False returned.
            If String.IsNullOrEmpty(TokenUsuario) Then Throw New InvalidOperationException("Usuário corrente não integrado ao processo digital.")
            Dim mResponse As String
            Dim mEndereco As String
            Dim mConversao As StatusDocumentoGD
            Using mClient As WebClient = zzzCriaWebClient()
                mEndereco = EnderecoGD + "/documento/status/" + parDocumento + "/" + TokenUsuario
                mResponse = mClient.DownloadString(mEndereco)
            End Using
            mConversao = JsonConvert.DeserializeObject(Of StatusDocumentoGD)(mResponse)
            If Not String.IsNullOrEmpty(mConversao.url) Then
                parRetorno.Insert()
                parRetorno.Fields("url").AsString = mConversao.url
                parRetorno.Fields("data").AsString = ""
                parRetorno.Fields("hora").AsString = ""
                parRetorno.Fields("nmAssinante").AsString = ""
                parRetorno.Fields("email").AsString = ""
            End If
            ' A reply without statusAssinates makes this loop throw, which ends in the Catch below
            ' with False.
            For Each mItem As StatusDocumentoGD.StatusAssinanteGD In mConversao.statusAssinates
                parRetorno.Insert()
                parRetorno.Fields("url").AsString = mConversao.url
                parRetorno.Fields("data").AsString = mItem.data
                parRetorno.Fields("hora").AsString = mItem.hora
                parRetorno.Fields("nmAssinante").AsString = mItem.nmAssinante
                parRetorno.Fields("email").AsString = mItem.email
            Next
            parRetorno.MoveFirst()
            Return True
        Catch ex As Exception
            Return zzzTrataErro(ex, parRetorno)
        End Try
    End Function

    ''' <summary>
    ''' Returns the count of unprocessed notifications of type ad for the current user. It returns 0
    ''' when provider 2 is not integrated or when anything fails, so callers cannot tell an error
    ''' from having no notifications.
    ''' </summary>
    Friend Function TotalNofificacoes() As Integer
        Try
            If Not IntegradoPD Then Return 0
            Dim mResponse As String
            Using mClient As WebClient = zzzCriaWebClient()
                Dim mEndereco As String = EnderecoGD + "/notificacoes"
                Dim mBoundary As String = zzzInicializaMultiPart(mClient)
                Dim mPacote As New StringBuilder
                zzzAddFormData(mPacote, mBoundary, "usuarioTokenEntrada", TokenUsuario)
                zzzAddFormData(mPacote, mBoundary, "tipoNotificacoes", "ad")
                zzzAddFormData(mPacote, mBoundary, "processado", "0")
                ' One item per page is enough, because only the total in the reply is read.
                zzzAddFormData(mPacote, mBoundary, "itensPagina", "1")
                zzzFinalizaMultiPart(mPacote, mBoundary)
                mResponse = zzzPost(mClient, mEndereco, mPacote)
            End Using
            Return JsonConvert.DeserializeObject(Of NotificacoesGD)(mResponse).total
        Catch ex As Exception
            Return 0
        End Try
    End Function


End Class
