' Sends court filings to a remote web service and returns its parsed reply. Each public filing
' method runs the same path. It signs the documents into a working folder, zips that folder and
' encodes the zip as Base64, and signs the request XML. It then logs on through a two-step
' challenge, submits the filing, and unpacks the Base64 zip that comes back to read Resposta.xml.
' The working folder and zip sit under the application base directory, keyed by process or
' petition code, and are removed on both success and failure.
Imports TORRAVO.Utils
Imports IXRORA.Dominio
Imports IXRORA.Negocio.WebServiceSAJ
Imports IXRORA.Negocio.WebServiceSAJ.ServicoPJPortTypeClient
Imports System.IO
Imports System.ServiceModel
Imports LannoLia

Namespace IXRORA.Negocio
Public Class WebServiceSAJServico

#Region "Tratamento de Resultados"

    ''' <summary>
    ''' Looks only at the first message in the reply, and code 0 counts as success. An empty
    ''' Mensagens collection fails on the index access instead of returning False.
    ''' </summary>
    Private Shared Function RespostaSemErros(resposta As Message) As Boolean
        Return resposta.MessageBody.Resposta.Mensagens(0).Codigo.Equals(0)
    End Function

    ''' <summary>
    ''' Writes the sent and received XML to LOG_SAJ_XML, but only when the NmPrefeitura in
    ''' Parametros, trimmed and upper-cased, equals one fixed municipality name. For any other
    ''' installation, or when the Parametros query fails, nothing is written.
    ''' </summary>
    Private Shared Sub subLOGSAJGravaXML(pcodigoProcesso As Integer, pcodigoEnvio As Long, pXMLEnvio As String, pXMLResposta As String)

        Dim rs As VBLibrary.DAORecordset = Nothing
        Dim RespErro As String

        Dim strNmPrefeitura As String = String.Empty
        Dim strQuery As String = String.Empty

        RespErro = supCreateRecordset("SELECT NmPrefeitura FROM Parametros", 0, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_SNAPSHOT, glbPlataforma, rs)

        If RespErro = 0 Then
            If Not rs.EOF Then
                strNmPrefeitura = rs("NmPrefeitura").Value
            End If

            rs.Close()


            ' The comparison is against an exact upper-case literal, so the stored name may differ
            ' in case or surrounding spaces but not in spelling.
            If UCase(strNmPrefeitura.Trim()) = "PREFEITURA MUNICIPAL DE VELVAREN" Then

                strQuery = "INSERT INTO LOG_SAJ_XML (cdProcesso, cdEnvio, dsXmlEnvio, dsXmlResposta, dtAtual)"
                ' The XML texts go between single quotes inside the SQL text after passing through
                ' supDuplicaApostrofo, and getdate() stamps the row with the database server's
                ' time.
                strQuery += " VALUES (" & pcodigoProcesso & "," & pcodigoEnvio & ", '" & supDuplicaApostrofo(pXMLEnvio) & "' , '" & supDuplicaApostrofo(pXMLResposta) & "' , getdate())"
                RespErro = supCreateRecordset(strQuery, 0 + 512, glbDatabase, glbDataBaseODBC, TipoRecordset.RECORDSET_EXECUTE, glbPlataforma, rs)

            End If


        End If

    End Sub


#End Region

#Region "Serviço"

    ''' <summary>
    ''' Builds a new client for every filing, with the endpoint taken from ParametroSAJServico. All
    ''' four binding timeouts are set to five minutes so that large zip uploads and replies are not
    ''' cut short.
    ''' </summary>
    Private Shared Function InicializaWebService() As ServicoPJPortTypeClient

        Dim webService As New ServicoPJPortTypeClient()
        webService.Endpoint.Address = New EndpointAddress(New Uri(ParametroSAJServico.ObterEndPointSAJ()))
        webService.Endpoint.Binding.OpenTimeout = New TimeSpan(0, 5, 0)
        webService.Endpoint.Binding.CloseTimeout = New TimeSpan(0, 5, 0)
        webService.Endpoint.Binding.ReceiveTimeout = New TimeSpan(0, 5, 0)
        webService.Endpoint.Binding.SendTimeout = New TimeSpan(0, 5, 0)

        Return webService

    End Function

    ''' <summary>
    ''' Performs the challenge logon in two signed calls. It returns the first reply unchanged when
    ''' its code is not 0, so the caller's RespostaSemErros check sees that failure. Any exception
    ''' is rethrown as a plain Exception carrying only the original message.
    ''' </summary>
    Private Shared Function EfetuaLogon(webService As ServicoPJPortTypeClient, codigoEnvio As Integer) As Message
        Dim resposta As Message
        Try
            ' The request body is empty; the XML is signed after the MessageBody tag with the
            ' certificate registered for PeticionamentoIntermediario, which is the one every
            ' signature in this class uses except the PDFs.
            Dim xmlLogon = CertificateHelper.XmlSignatureAfterTag((New SolicitaLogon() With {
                    .MessageId = New MessageId() With {
                            .ServiceId = "SolicitaLogon",
                            .Version = "1.0",
                            .MsgDesc = "Solicitação do desafio de logon",
                            .Code = CStr(codigoEnvio),
                            .FromAddress = "PGE",
                            .ToAddress = "TJ",
                            .DateTime = DateTime.Now},
                    .MessageBody = String.Empty
                }).SerializeToXML(), "MessageBody", ParametroSAJServico.ObterCertificado(TipoDocumento.PeticionamentoIntermediario))

            resposta = SemContexto(Function() webService.SolicitaLogon(xmlLogon)).DeserializeXml(Of Message)()

            If resposta.MessageBody.Resposta.Mensagens(0).Codigo.Equals(0) Then


                ' The challenge returned by the first call is signed with PKCS#1 using the same
                ' certificate, then Base64-encoded to travel as text inside ConfirmaLogonBody.
                Dim desafio As String = Convert.ToBase64String(CryptographyHelper.CreateSignaturePKCS1(resposta.MessageBody.Resposta.Desafio, ParametroSAJServico.ObterCertificado(TipoDocumento.PeticionamentoIntermediario)))
                Dim xmlLogin = CertificateHelper.XmlSignatureAfterTag((New ConfirmaLogon() With {
                    .MessageId = New MessageId() With {.ServiceId = "ConfirmaLogon",
                        .Version = "1.0",
                        .MsgDesc = "Confirmação do desafio de login",
                        .Code = CStr(codigoEnvio),
                        .FromAddress = "PGE",
                        .ToAddress = "TJ",
                        .DateTime = DateTime.Now},
                    .MessageBody = New ConfirmaLogonBody() With {
                            .DesafioAssinado = desafio
                        }
                 }).SerializeToXML(), "MessageBody", ParametroSAJServico.ObterCertificado(TipoDocumento.PeticionamentoIntermediario))

                resposta = SemContexto(Function() webService.confirmaLogon(xmlLogin)).DeserializeXml(Of Message)()

            End If

            Return resposta
        Catch ex As Exception
            Throw New Exception(String.Format("Falha na comunicação com SAJ - EfetuaLogon : {0}", ex.Message))
        End Try

    End Function

#End Region

#Region "Utilitarios WebService"

    ''' <summary>
    ''' Signs each document as a PDF into processoCaminho, zips the folder, and returns the zip
    ''' content as a Base64 string, not a path, even though callers name it like one. It also fills
    ''' caminhoArquivos with Sequencia mapped to file path, which PeticionamentoIntermediario later
    ''' uses to match returned files. A repeated Sequencia makes Dictionary.Add throw.
    ''' </summary>
    Private Shared Function PrepararDocumentosParaEnvio(codigoProcesso As Integer, _
                                                        codigoEnvio As Long, _
                                                        ByVal documentos As IEnumerable(Of DocumentoProcesso), _
                                                        ByVal caminhoArquivos As Dictionary(Of Integer, String), _
                                                        processoCaminho As String, _
                                                        processoCaminhoZip As String, _
                                                        processoDiretorio As DirectoryInfo) As String


        Dim PrefeituraPadrao = ParametrosSistemaLegadoServico.ObterMunicipioPadrao().Nome
        Dim dadosProcesso As String

        For Each documento As DocumentoProcesso In documentos
            Dim caminhoArquivo = String.Format("{0}\\", processoCaminho)

            ' Example with codigoProcesso 42 and codigoEnvio 7: an attachment described as Laudo
            ' becomes Laudo_42_7.pdf, an initial petition becomes PetIni42_7.pdf, and any other
            ' type with Sequencia 3 becomes PetInter42_3.pdf.
            If documento.TipoDocumento = TipoDocumento.DocumentoAnexo Then
                caminhoArquivo += String.Format("{0}_{1}_{2}.pdf", documento.Descricao, codigoProcesso, codigoEnvio)
            ElseIf documento.TipoDocumento = TipoDocumento.PeticionamentoInicial Then
                caminhoArquivo += String.Format("PetIni{0}_{1}.pdf", codigoProcesso, codigoEnvio)
            Else
                caminhoArquivo += String.Format("PetInter{0}_{1}.pdf", codigoProcesso, documento.Sequencia)
            End If

            caminhoArquivos.Add(documento.Sequencia, caminhoArquivo.Replace("\\", "\"))

            ' The certificate is chosen per document type through TipoDocumento.Value, so a
            ' document with no type set fails here.
            CertificateHelper.PDFSignature(documento.Documento,
                                           caminhoArquivo,
                                           "Peticionamento eletrônico",
                                           "Procuradoria Geral do Municipio",
                                           PrefeituraPadrao,
                                           ParametroSAJServico.ObterCertificado(documento.TipoDocumento.Value))

        Next

        ' The zip path is the folder path plus ".zip", which puts it beside the folder rather than
        ' inside it, so the archive does not include itself.
        ZipHelper.CreateFromDirectory(processoCaminho, processoCaminhoZip)
        dadosProcesso = TORRAVO.Utils.CryptographyHelper.EncodeFileToBase64(processoCaminhoZip)

        ' The signed PDFs and the zip are deleted after encoding, leaving the folder empty so it
        ' can receive the extracted reply.
        For Each processoArquivo As FileInfo In processoDiretorio.GetFiles()
            processoArquivo.Delete()
        Next
        File.Delete(processoCaminhoZip)

        Return dadosProcesso

    End Function

    ''' <summary>
    ''' Writes the Base64 reply to caminhoZip, extracts it into the working folder, and deserializes
    ''' the response file. The extracted files stay on disk for the caller to read again.
    ''' </summary>
    Private Shared Function ExtrairResposta(caminhoZipDescompactado As String, caminhoZip As String, retorno As String, caminhoArquivoResposta As String) As Message

        CryptographyHelper.DecodeFileFromBase64(retorno, caminhoZip)
        ZipHelper.ExtractZip(caminhoZip, caminhoZipDescompactado)
        Return File.ReadAllText(caminhoArquivoResposta).DeserializeXml(Of Message)()

    End Function

    ''' <summary>
    ''' Deletes the whole working folder recursively and the zip. Callers run it on both the success
    ''' and the exception path, and the existence checks let it run after a partial failure.
    ''' </summary>
    Private Shared Sub RemoverArquivosAjuizamento(processoCaminho As String, processoCaminhoZip As String)
        If Directory.Exists(processoCaminho) Then
            Directory.Delete(processoCaminho, True)
        End If
        If File.Exists(processoCaminhoZip) Then
            File.Delete(processoCaminhoZip)
        End If
    End Sub

#End Region

#Region "Peticionamentos"

    ''' <summary>
    ''' Files an initial petition under Processos\&lt;codigoProcesso&gt;. When logon fails, it
    ''' returns the logon reply instead of a filing reply. The XML log is written only after a
    ''' successful submission.
    ''' </summary>
    Public Shared Function PeticionamentoInicial(codigoProcesso As Integer, _
                                               codigoEnvio As Long, _
                                               dadosXML As String, _
                                               documentos As IEnumerable(Of DocumentoProcesso)) As Message

        Dim processoCaminho As String = AppDomain.CurrentDomain.BaseDirectory & "Processos\\" & codigoProcesso
        Dim processoCaminhoZip As String = processoCaminho & ".zip"

        Try

            Dim processoDiretorio As DirectoryInfo = Directory.CreateDirectory(processoCaminho)

            Dim caminhosArquivosDocumentos As New Dictionary(Of Integer, String)
            Dim caminhoNovosDocumentos = PrepararDocumentosParaEnvio(codigoProcesso,
                                                                      codigoEnvio,
                                                                      documentos,
                                                                      caminhosArquivosDocumentos,
                                                                      processoCaminho,
                                                                      processoCaminhoZip,
                                                                      processoDiretorio)

            ' The request XML is signed before logon, so a signing failure never opens a session.
            Dim xmlAssinado = CertificateHelper.XmlSignatureAfterTag(dadosXML, "MessageBody", ParametroSAJServico.ObterCertificado(TipoDocumento.PeticionamentoIntermediario))

            Dim webService = InicializaWebService()

            ' codigoEnvio is narrowed with CInt for the logon message code, which throws
            ' OverflowException for values beyond Integer range.
            Dim resposta = EfetuaLogon(webService, CInt(codigoEnvio))
            If RespostaSemErros(resposta) Then

                Dim caminhoArquivoResposta = String.Format("{0}\\Resposta.xml", processoCaminho)


                resposta = ExtrairResposta(processoCaminho, processoCaminhoZip, SemContexto(Function() webService.ajuizar(xmlAssinado, caminhoNovosDocumentos)), caminhoArquivoResposta)

                ' The raw reply text is kept on the Message alongside the parsed form, because the
                ' working files are deleted just below.
                resposta.XML_RETORNO = File.ReadAllText(caminhoArquivoResposta)
                subLOGSAJGravaXML(codigoProcesso, codigoEnvio, xmlAssinado, resposta.XML_RETORNO)

            End If

            RemoverArquivosAjuizamento(processoCaminho, processoCaminhoZip)
            Return resposta

        Catch ex As Exception
            RemoverArquivosAjuizamento(processoCaminho, processoCaminhoZip)
            ' Cleanup runs before the rethrow, so a failed filing leaves no folder behind that
            ' could mix with a retry for the same process code.
            Throw New Exception(String.Format("Falha na comunicação com SAJ - AjuizaProcessoSAJ : {0}", ex.Message))
        End Try

    End Function

    ''' <summary>
    ''' Files an intermediate petition under Peticoes\&lt;codigoPeticao&gt;, so two petitions for
    ''' one process use separate folders. Unlike the initial filing, it writes no XML log. Instead,
    ''' it copies the files returned by the service back into the matching documents.
    ''' </summary>
    Public Shared Function PeticionamentoIntermediario(codigoPeticao As Long, codigoProcesso As Integer, codigoEnvio As Long, dadosXML As String, documentos As IEnumerable(Of DocumentoProcesso)) As Message

        Dim processoCaminho As String = String.Format("{0}Peticoes\\{1}", _
                                            AppDomain.CurrentDomain.BaseDirectory, _
                                            codigoPeticao)
        Dim processoCaminhoZip As String = String.Format("{0}.zip", processoCaminho)

        Try

            Dim processoDiretorio As DirectoryInfo = Directory.CreateDirectory(processoCaminho)

            Dim caminhosArquivosDocumentos As New Dictionary(Of Integer, String)
            Dim caminhoNovosDocumentos = PrepararDocumentosParaEnvio(codigoProcesso, _
                                                                        codigoEnvio, _
                                                                        documentos, _
                                                                        caminhosArquivosDocumentos, _
                                                                        processoCaminho, _
                                                                        processoCaminhoZip, _
                                                                        processoDiretorio)

            Dim xmlAssinado = CertificateHelper.XmlSignatureAfterTag(dadosXML, "MessageBody", ParametroSAJServico.ObterCertificado(TipoDocumento.PeticionamentoIntermediario))

            Dim webService = InicializaWebService()

            Dim resposta = EfetuaLogon(webService, CInt(codigoEnvio))
            If RespostaSemErros(resposta) Then

                Dim caminhoArquivoResposta = String.Format("{0}\\Resposta.xml", processoCaminho)

                resposta = ExtrairResposta(processoCaminho, processoCaminhoZip, SemContexto(Function() webService.peticionarIntermediariaDiversa(xmlAssinado, caminhoNovosDocumentos)), caminhoArquivoResposta)
                resposta.XML_RETORNO = File.ReadAllText(caminhoArquivoResposta)

                ' After extraction the folder holds Resposta.xml plus the returned documents. Each
                ' other file must match a path stored during preparation, otherwise First throws
                ' and the catch block cleans up and rethrows.
                For Each docProcessoArquivo As FileInfo In processoDiretorio.GetFiles()
                    ' The paths are made full (separators as the system writes them) to compare with FullName.
                    If docProcessoArquivo.FullName <> Path.GetFullPath(caminhoArquivoResposta) Then
                        Dim seq = caminhosArquivosDocumentos.First(Function(x) Path.GetFullPath(x.Value) = docProcessoArquivo.FullName).Key
                        ' Documento is replaced on the objects that documentos yields, so the
                        ' caller sees the returned bytes only if its sequence hands back those
                        ' same instances.
                        documentos.First(Function(x) x.Sequencia = seq).Documento = File.ReadAllBytes(docProcessoArquivo.FullName)
                    End If
                Next

            End If

            RemoverArquivosAjuizamento(processoCaminho, processoCaminhoZip)
            Return resposta

        Catch ex As Exception
            RemoverArquivosAjuizamento(processoCaminho, processoCaminhoZip)
            Throw New Exception(String.Format("Falha na comunicação com SAJ - RealizaPeticionamentoIntermediarioSAJ : {0}", ex.Message))
        End Try

    End Function

#End Region

End Class

End Namespace
