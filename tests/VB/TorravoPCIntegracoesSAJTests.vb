Imports System.Diagnostics
Imports System.IO
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports Org.BouncyCastle.Asn1
Imports Org.BouncyCastle.Asn1.X509
Imports Org.BouncyCastle.Crypto
Imports Org.BouncyCastle.Crypto.Generators
Imports Org.BouncyCastle.Crypto.Operators
Imports Org.BouncyCastle.Math
Imports Org.BouncyCastle.Pkcs
Imports Org.BouncyCastle.Security
Imports Org.BouncyCastle.X509
Imports Xunit

''' <summary>
''' 019's Integra Processos SAJ (frmIntegraProcSAJ) behind the licence check (TorravoPCSessao): petitions sent to the
''' SAJ replacement (stubs/SAJService, 127.0.0.1:8732, ParametroSAJ.dsUrlSAJ), signed with a certificate the test
''' makes and puts in the user's store, on rows the test saves (codes 9600-9649; default municipality Orvalia, SP).
''' </summary>
Public Class TorravoPCIntegracoesSAJTests
    Implements IDisposable, IClassFixture(Of SubstitutosIntegracoes)

    Private Const NOME_CERTIFICADO As String = "PROCURADORIA SAJ 96"
    Private ReadOnly _host As HostDosTestes
    Private ReadOnly Substitutos As SubstitutosIntegracoes
    Private ReadOnly Certificado As X509Certificate2
    Private ParametrosAntes As Dictionary(Of String, Object)
    Private ParametrosSAJAntes As New Dictionary(Of String, Object)
    ''' <summary>Answers the document formatting's window while the test runs (FormataParaArquivo).</summary>
    Private Formatacao As Timer

    Public Sub New(substitutos As SubstitutosIntegracoes)
        Me.Substitutos = substitutos
        substitutos.IniciaSAJ()
        _host = AbreSessao()
        Try
            Limpa()
            Referencias()
            Configura()
            Certificado = CertificadosDeTeste.NoRepositorio(NOME_CERTIFICADO)
        Catch
            ' xUnit disposes no test class whose constructor failed: the rows and parameters are put back here.
            Dispose()
            Throw
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Formatacao?.Dispose()
        Try
            Limpa()
            If ParametrosAntes IsNot Nothing Then RestauraParametroSistema(ParametrosAntes)
            Dim nomes = ParametrosSAJAntes.Keys.ToList()
            If nomes.Count > 0 Then Sql("UPDATE ParametroSAJ SET " & String.Join(", ", nomes.Select(Function(n, i) $"{n} = @p{i}")), nomes.Select(Function(n) ParametrosSAJAntes(n)).ToArray())
            If Certificado IsNot Nothing Then CertificadosDeTeste.Retira(Certificado)
        Finally
            TorravoPCSessao.Fecha()
            Substitutos.ParaSAJ()
        End Try
    End Sub

    Private Shared Sub Limpa()
        For Each comando In {"DELETE FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO WHERE ID_PROCESSO_CDPROCESSO BETWEEN 9600 AND 9649",
                             "DELETE FROM CERTIDAO_DIVIDA_ATIVA_PESSOA WHERE ID_CERTIDAO_DIVIDA_ATIVA IN (SELECT ID FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1996 AND NUMERO BETWEEN 9600 AND 9649)",
                             "DELETE FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1996 AND NUMERO BETWEEN 9600 AND 9649",
                             "DELETE FROM OcorrenciaCertidao WHERE cdProcesso BETWEEN 9600 AND 9649",
                             "DELETE FROM SAJ_PetIntermediaria WHERE cdProcesso BETWEEN 9600 AND 9649",
                             "DELETE FROM SAJ_Integracao WHERE cdProcesso BETWEEN 9600 AND 9649",
                             "DELETE FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso BETWEEN 9600 AND 9649",
                             "DELETE FROM DocumentoProcesso WHERE cdProcesso BETWEEN 9600 AND 9649",
                             "DELETE FROM Andamento WHERE cdProcesso BETWEEN 9600 AND 9649",
                             "DELETE FROM PessoaProcesso WHERE cdProcesso BETWEEN 9600 AND 9649",
                             "DELETE FROM Processo WHERE cdProcesso BETWEEN 9600 AND 9649",
                             "DELETE FROM Envio WHERE cdEnvio BETWEEN 9600 AND 9649",
                             "DELETE FROM Endereco WHERE cdPessoa BETWEEN 9600 AND 9649",
                             "DELETE FROM Pessoa WHERE cdPessoa BETWEEN 9600 AND 9649",
                             "DELETE FROM Assunto WHERE cdArea BETWEEN 9600 AND 9649",
                             "DELETE FROM TipoAcao WHERE cdArea BETWEEN 9600 AND 9649",
                             "DELETE FROM Area WHERE cdArea BETWEEN 9600 AND 9649",
                             "DELETE FROM Vara WHERE cdOrgao BETWEEN 9600 AND 9649",
                             "DELETE FROM Orgao WHERE cdOrgao BETWEEN 9600 AND 9649",
                             "DELETE FROM Fase WHERE cdFase BETWEEN 9600 AND 9649",
                             "DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9600 AND 9649",
                             "DELETE FROM SAJ_Foro WHERE cdForoSAJ BETWEEN 9600 AND 9649",
                             "DELETE FROM SAJ_Competencia WHERE cdCompetenciaSAJ BETWEEN 9600 AND 9649",
                             "DELETE FROM SAJ_Classe WHERE cdClasseSAJ BETWEEN 9600 AND 9649",
                             "DELETE FROM SAJ_Assunto WHERE cdAssuntoSAJ BETWEEN 9600 AND 9649",
                             "DELETE FROM SAJ_TipoDiversa WHERE cdTipoDiversa BETWEEN 9600 AND 9649",
                             "DELETE FROM SAJ_TipoDocumento WHERE cdTipoDocumentoSAJ BETWEEN 9600 AND 9649",
                             "DELETE FROM FD_FormataArquivo WHERE cdTipoDocumento = 9600",
                             "DELETE FROM FD_FormataDocumento WHERE cdTipoDocumento = 9600"}
            Sql(comando)
        Next
    End Sub

    ''' <summary>
    ''' The SAJ codes of the court (foro, competência, classe, assunto 9601) and the program's tables that point at them
    ''' (órgão 9601 with its vara, area, type of action, subject 9601); the default municipality Orvalia (SP, a SAJ
    ''' state), the author (the prefeitura), the executado with her address; the initial petition's model (a document
    ''' of the formatting whose file the Word stand-in keeps as it is: a one-page PDF); processo 9601 of the executado,
    ''' not yet distributed, with CDA 1996/9601 (its PDF stored) and the phase of the petitions; processo 9602, distributed,
    ''' with its petição intermediária.
    ''' </summary>
    Private Shared Sub Referencias()
        If CInt(Sql("SELECT COUNT(*) FROM UnidadeFederacao WHERE sgUf = 'SP'")) = 0 Then Sql("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('SP', 'São Paulo')")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9601, 'Orvalia', 'SP')")
        Sql("INSERT INTO SAJ_Foro (cdForoSAJ, nmForoSAJ) VALUES (9601, 'Foro de Orvalia')")
        Sql("INSERT INTO SAJ_Competencia (cdCompetenciaSAJ, nmCompetenciaSAJ) VALUES (9601, 'Fazenda Pública')")
        Sql("INSERT INTO SAJ_Classe (cdClasseSAJ, nmClasseSAJ) VALUES (9601, 'Execução Fiscal')")
        Sql("INSERT INTO SAJ_Assunto (cdAssuntoSAJ, nmAssuntoSAJ) VALUES (9601, 'Dívida Ativa')")
        Sql("INSERT INTO Area (cdArea, dsArea, cdCompetenciaSAJ) VALUES (9601, 'Fiscal 96', 9601)")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao, cdClasseSAJ) VALUES (9601, 9601, 'Execução Fiscal 96', 9601)")
        Sql("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto, cdAssuntoSAJ) VALUES (9601, 9601, 9601, 'Dívida Ativa 96', 9601)")
        Sql("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia, cdForoSAJ) VALUES (9601, 'Fórum de Orvalia', 1, 9601)")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara) VALUES (9601, 1, 'Vara Fiscal 96')")
        Sql("INSERT INTO Fase (cdFase, dsFase) VALUES (9601, 'Petição Inicial 96')")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9601, 'Prefeitura Municipal de Orvalia', 'J', 12345678000195)")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9602, 'Ana Souza 96', 'Ana Souza 96', 'F', 11122233396)")
        Sql("INSERT INTO Endereco (cdPessoa, inTipoEndereco, cdMunicipio, inLocalExtra, nrImovel, dsBairro, dsLogradouro, cdCep) VALUES (9602, 1, 9601, 'N', '20', 'Centro', 'Rua B', 1000001)")
        Sql("INSERT INTO FD_FormataDocumento (cdTipoDocumento, nrDocumento, nrSequencia, dsDocumento, nmSubDiretorio, nmArquivoFisico, inTipoFormatacao, nrVersaoDocumento, nrTotalCampos, inPermiteCopia) " &
            "VALUES (9600, 9601, 1, 'Petição inicial SAJ 96', '', 'SAJ96', 1, 1, 0, 1)")
        Sql("INSERT INTO FD_FormataArquivo (cdTipoDocumento, nrDocumento, nrSequencia, inTipoFormatacao, sbDocumento) VALUES (9600, 9601, 1, 1, @p0)", Pdf("Peticao inicial 96"))
        Sql("INSERT INTO Processo (cdProcesso, cdOrgao, cdVara, inNatureza, dtInclusao, inSituacaoProcesso, vlCausa, cdArea, cdTipoAcao, cdAssunto) " &
            "VALUES (9601, 9601, 1, 'J', @p0, 'A', 123.45, 9601, 9601, 9601)", New Date(1996, 4, 1))
        Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inTipoPessoa) VALUES (9601, 9601, 'S', 1), (9601, 9602, 'S', 2)")
        Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, XML_CDA, VALOR_TOTAL, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, NR_VERSAO, INTEGRADO, TIPO_CADASTRO, NUMERO_CADASTRO, ARQUIVO_PDF) " &
            "VALUES (1996, 9601, @p0, 123.45, '1996-03-01', '1996-03-01', 0, 1, 1, 1, 9601, @p1)", CDAe(1996, 9601), Pdf("CDA 1996/9601"))
        Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) SELECT ID, 9601 FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1996 AND NUMERO = 9601")
        ' Processo 9602, distributed, with CDA 1996/9602 and a petição intermediária to send (its document, sequence 1) and
        ' an attachment of it.
        Sql("INSERT INTO SAJ_TipoDiversa (cdTipoDiversa, nmTipoDiversa) VALUES (9601, 'Pedido de penhora 96')")
        Sql("INSERT INTO SAJ_TipoDocumento (cdTipoDocumentoSAJ, nmTipoDocumentoSAJ) VALUES (9601, 'Certidão 96')")
        Sql("INSERT INTO Processo (cdProcesso, cdOrgao, cdVara, inNatureza, dtInclusao, nrDistribuicao, dtDistribuicao, inSituacaoProcesso, vlCausa, cdArea, cdTipoAcao, cdAssunto) " &
            "VALUES (9602, 9601, 1, 'J', @p0, '0009602-10.1996.8.26.9601', @p0, 'A', 123.45, 9601, 9601, 9601)", New Date(1996, 4, 2))
        Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inTipoPessoa) VALUES (9602, 9601, 'S', 1), (9602, 9602, 'S', 2)")
        Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, XML_CDA, VALOR_TOTAL, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, NR_VERSAO, INTEGRADO, TIPO_CADASTRO, NUMERO_CADASTRO) " &
            "VALUES (1996, 9602, @p0, 123.45, '1996-03-01', '1996-03-01', 0, 1, 1, 1, 9602)", CDAe(1996, 9602))
        Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) SELECT ID, 9602 FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1996 AND NUMERO = 9602")
        Sql("INSERT INTO DocumentoProcesso (cdProcesso, nrSequencia, dsDocumento, sbDocumento, dtGravaDoc, cdTipoDocumento) VALUES (9602, 1, 'Pedido de penhora 96', @p0, @p1, 3)", Pdf("Pedido de penhora 96"), New Date(1996, 5, 2))
        Sql("INSERT INTO SAJ_PetIntermediaria (cdProcesso, nrSequenciaDoc, cdStatus, cdTipoDiversa) VALUES (9602, 1, 1, 9601)")
        Sql("INSERT INTO DocumentoProcesso (cdProcesso, nrSequencia, dsDocumento, sbDocumento, dtGravaDoc, cdTipoDocumento, cdTipoDocumentoSAJ, cdPetIntermediariaSAJ) " &
            "SELECT 9602, 2, 'Certidão 96', @p0, @p1, 4, 9601, cdPetIntermediariaSAJ FROM SAJ_PetIntermediaria WHERE cdProcesso = 9602", Pdf("Certidao 96"), New Date(1996, 5, 2))
    End Sub

    ''' <summary>
    ''' The customisation: the default municipality and the next shipment (ParametroSistema); the SAJ integration on at
    ''' the replacement's address, the certificate's store and name for logon, petitions and CDAs, the model of the
    ''' initial petition and its phase (ParametroSAJ). Both rows are put back afterwards.
    ''' </summary>
    Private Sub Configura()
        ParametrosAntes = GuardaParametroSistema()
        Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = 9601, cdPessoaAutorPadrao = 9601, cdProximoEnvio = 9601")
        Dim campos = {"inIntegracaoSAJ", "dsUrlSAJ", "cdFasePeticaoInicial", "dsLocalArmazenamentoCertAutenticacao", "dsNomeArmazenamentoCertAutenticacao", "dsNomeAmigavelCertAutenticacao",
                      "dsLocalArmazenamentoCertPeticao", "dsNomeArmazenamentoCertPeticao", "dsNomeAmigavelCertPeticao", "dsLocalArmazenamentoCertCDA", "dsNomeArmazenamentoCertCDA",
                      "dsNomeAmigavelCertCDA", "cdTipoDocPeticaoInicial", "nrDocumentoPeticaoInicial", "nrSequenciaPeticaoInicial", "inSelecionarCertificadoPeticao", "inSelecionarCertificadoCDA", "cdFasePeticaoIntermediaria"}
        For Each campo In campos
            ParametrosSAJAntes(campo) = Sql($"SELECT {campo} FROM ParametroSAJ")
        Next
        Sql("UPDATE ParametroSAJ SET inIntegracaoSAJ = 'S', dsUrlSAJ = 'http://127.0.0.1:8732/', cdFasePeticaoInicial = 9601, cdFasePeticaoIntermediaria = 9601, " &
            "dsLocalArmazenamentoCertAutenticacao = 'CurrentUser', dsNomeArmazenamentoCertAutenticacao = 'My', dsNomeAmigavelCertAutenticacao = @p0, " &
            "dsLocalArmazenamentoCertPeticao = 'CurrentUser', dsNomeArmazenamentoCertPeticao = 'My', dsNomeAmigavelCertPeticao = @p0, " &
            "dsLocalArmazenamentoCertCDA = 'CurrentUser', dsNomeArmazenamentoCertCDA = 'My', dsNomeAmigavelCertCDA = @p0, " &
            "cdTipoDocPeticaoInicial = 9600, nrDocumentoPeticaoInicial = 9601, nrSequenciaPeticaoInicial = 1, inSelecionarCertificadoPeticao = 'N', inSelecionarCertificadoCDA = 'N'", NOME_CERTIFICADO)
    End Sub

    ''' <summary>A one-page PDF (plain objects, as the PDF readers take it) showing the text.</summary>
    Private Shared Function Pdf(texto As String) As Byte()
        Dim conteudo = $"BT /F1 12 Tf 72 720 Td ({texto}) Tj ET"
        Dim objetos = {"<</Type/Catalog/Pages 2 0 R>>", "<</Type/Pages/Kids[3 0 R]/Count 1>>",
                       "<</Type/Page/Parent 2 0 R/MediaBox[0 0 595 842]/Contents 4 0 R/Resources<</Font<</F1 5 0 R>>>>>>",
                       $"<</Length {conteudo.Length}>>stream{vbLf}{conteudo}{vbLf}endstream", "<</Type/Font/Subtype/Type1/BaseFont/Helvetica>>"}
        Dim pdfTexto As New StringBuilder("%PDF-1.4" & vbLf)
        Dim posicoes As New List(Of Integer)
        For i = 0 To objetos.Length - 1
            posicoes.Add(pdfTexto.Length)
            pdfTexto.Append($"{i + 1} 0 obj{vbLf}{objetos(i)}{vbLf}endobj{vbLf}")
        Next
        Dim xref = pdfTexto.Length
        pdfTexto.Append($"xref{vbLf}0 {objetos.Length + 1}{vbLf}0000000000 65535 f {vbLf}")
        posicoes.ForEach(Sub(p) pdfTexto.Append($"{p:D10} 00000 n {vbLf}"))
        pdfTexto.Append($"trailer{vbLf}<</Size {objetos.Length + 1}/Root 1 0 R>>{vbLf}startxref{vbLf}{xref}{vbLf}%%EOF{vbLf}")
        Return Encoding.ASCII.GetBytes(pdfTexto.ToString())
    End Function

    ''' <summary>The AR's XML of a CDA (CDAe) of the executado, with her address.</summary>
    Private Shared Function CDAe(ano As Short, numero As Integer) As String
        Return $"<CDAe Id=""{numero}""><DataGeracao>{ano}-03-01T00:00:00</DataGeracao><Ano>{ano}</Ano><Numero>{numero}</Numero><Situacao>0</Situacao>" &
               $"<Dados><Versao Numero=""1""><DataAtualizacao>{ano}-03-01T00:00:00</DataAtualizacao><AnoProcesso>0</AnoProcesso><NumeroProcesso>0</NumeroProcesso>" &
               "<PartePassiva><Pessoa><Tipo>F</Tipo><CpfCnpj><Cpf>11122233396</Cpf></CpfCnpj><NomeRazaoSocial>Ana Souza 96</NomeRazaoSocial>" &
               "<Endereco><Logradouro>Rua B</Logradouro><Numero>20</Numero><Bairro>Centro</Bairro><Cep>01000001</Cep><Municipio>Orvalia</Municipio><Uf>SP</Uf></Endereco></Pessoa></PartePassiva>" &
               "</Versao></Dados></CDAe>"
    End Function

    ''' <summary>
    ''' Integra Processos SAJ: lists the processos of the operation included in April 1996 (Processos tab), ticks them
    ''' all and integrates them; the messages given.
    ''' </summary>
    Private Function Integra(intermediaria As Boolean) As String
        Dim tela As Object = AbreTela("mnuIntegraProcessosSAJ", "frmIntegraProcSAJ")
        If intermediaria Then tela.optPetIntermediaria.Value = True
        tela.mskcdProcessoInicial.Text = "9600"
        tela.mskcdProcessoFinal.Text = "9649"
        tela.mskdtInclusaoInicial.Text = "01/04/1996"
        tela.mskdtInclusaoFinal.Text = "30/04/1996"
        tela.tabDados.Tab = 1
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.True(CInt(tela.trgProcessos.Rows) = 1, Msgs())
        tela.cmdTodos.PerformClick()
        Dim antes = _host.Mensagens.Count
        tela.cmdIntegra.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        FechaTela(tela)
        Return Msgs(antes)
    End Function

    ''' <summary>
    ''' Petição inicial: processo 9601 is listed, its documents made (the petition from its model, the CDA's PDF) and
    ''' kept in the processo; the petition goes to the SAJ (logon by the signed challenge, ajuizar with the signed XML
    ''' and the zip of signed PDFs); the protocol that comes back is the processo's distribution, with its shipment,
    ''' andamento, the CDA's occurrence and the integration's status.
    ''' </summary>
    <Fact>
    Public Sub PeticaoInicialEnviadaAoSAJ()
        ' The petition is formatted to its file (Arquivo), as the print window offers it, and the window closed when done.
        Formatacao = FormataParaArquivo(Nothing)
        ' With the SAJ out of reach the petition fails: the inconsistency is kept and the processo, flagged rejected
        ' (shipment 9601), stays to be sent again.
        Substitutos.ParaSAJ()
        Dim mensagens As String
        Try
            mensagens = Integra(False)
        Finally
            Substitutos.IniciaSAJ()
        End Try
        Assert.EndsWith($"Processos integrados: 0.{Environment.NewLine}Processos com erro: 1.", mensagens)
        Assert.StartsWith("Falha na comunicação com SAJ", CStr(Sql("SELECT dsMensagem FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9601 AND cdEnvio = 9601 AND dsFaseIntegracao = 'Pet. Inicial'")))
        Assert.Equal("S", Sql("SELECT inRejeitadoTJ FROM Processo WHERE cdProcesso = 9601"))

        mensagens = Integra(False)
        Assert.StartsWith("Deseja efetuar a integração de 1 processo(s)? | ", mensagens)
        Assert.True(mensagens.EndsWith($"Processos integrados: 1.{Environment.NewLine}Processos com erro: 0."),
                    mensagens & " / " & Sql("SELECT MAX(dsMensagem) FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9601"))

        ' What the SAJ received: the logged-on certificate's signed message and the zip of the petition and the CDA.
        Dim recebido = Path.Combine(Substitutos.PastaSAJ, "ajuizar", "0000001")
        Dim mensagem = XElement.Load(Path.Combine(recebido, "Mensagem.xml"))
        Dim processo = mensagem.Element("MessageBody").Element("Processo")
        Assert.Equal("9601 9601 9601 9601 12345 PetIni9601_9602.pdf Ana Souza 96", $"{processo.@Foro} {processo.@Competencia} {processo.<Classe>.Value} {processo.<AssuntoPrincipal>.Value} " &
                     $"{processo.@ValorCausa} {processo.@NomePeticaoInicial} {processo.<Partes>.<PartesPassivas>...<Pessoa>.@Nome}")
        Assert.Equal(NOME_CERTIFICADO, New X509Certificate2(Convert.FromBase64String(mensagem.Descendants().First(Function(e) e.Name.LocalName = "X509Certificate").Value)).GetNameInfo(X509NameType.SimpleName, False))
        TORRAVO.Utils.ZipHelper.ExtractZip(Path.Combine(recebido, "Documentos.zip"), Path.Combine(recebido, "Documentos"))
        Assert.Equal({"CDA_1996_9601_9601_9602.pdf", "PetIni9601_9602.pdf"}, Directory.GetFiles(Path.Combine(recebido, "Documentos")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))

        ' The protocol is the processo's distribution, in shipment 9602 and the phase of the petition; the andamento,
        ' the CDA's occurrence and situation (Ajuizada), the documents and the integration's status.
        Dim protocolo = XElement.Load(Path.Combine(recebido, "Resposta.xml")).Descendants("Protocolo").Single().Value
        Assert.Equal($"{protocolo} 9602 N 9601", Sql("SELECT CONCAT(nrDistribuicao, ' ', cdEnvio, ' ', inRejeitadoTJ, ' ', cdFase) FROM Processo WHERE cdProcesso = 9601"))
        Assert.Equal(Today, CDate(Sql("SELECT dtDistribuicao FROM Processo WHERE cdProcesso = 9601")).Date)
        Assert.Equal("9601 9601 1", Sql("SELECT CONCAT(cdInicialProcesso, ' ', cdFinalProcesso, ' ', qtCertidoes) FROM Envio WHERE cdEnvio = 9602"))
        Assert.Equal("Peticionamento Inicial Eletrônico", Sql("SELECT dsTextoFase FROM Andamento WHERE cdProcesso = 9601"))
        Assert.Equal(protocolo, Sql("SELECT nrDistribuicao FROM OcorrenciaCertidao WHERE dtAnoCertidao = 1996 AND nrCertidao = 9601 AND cdProcesso = 9601"))
        Assert.Equal(2, CInt(Sql("SELECT SITUACAO FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1996 AND NUMERO = 9601")))
        Assert.Equal("1 Peticao inicial|2 CDA_1996_9601", Sql("SELECT CONCAT(MIN(CONCAT(cdTipoDocumento, ' ', dsDocumento)), '|', MAX(CONCAT(cdTipoDocumento, ' ', dsDocumento))) FROM DocumentoProcesso WHERE cdProcesso = 9601"))
        Assert.Equal(1, CInt(Sql("SELECT cdStatusPetIni FROM SAJ_Integracao WHERE cdProcesso = 9601")))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9601")))
    End Sub

    ''' <summary>
    ''' Petição intermediária: processo 9602's petition is listed and sent to the SAJ (peticionarIntermediariaDiversa,
    ''' after the logon) with its attachment, each under the name the message gives it; the protocol comes back into
    ''' the petition (Peticionada), with its shipment and the andamento of the receipt.
    ''' </summary>
    <Fact>
    Public Sub PeticaoIntermediariaEnviadaAoSAJ()
        Dim mensagens = Integra(True)
        Assert.True(mensagens = $"Deseja efetuar a integração de 1 processo(s)? | Processos integrados: 1.{Environment.NewLine}Processos com erro: 0.",
                    mensagens & " / " & Sql("SELECT MAX(dsMensagem) FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9602"))

        Dim recebido = Path.Combine(Substitutos.PastaSAJ, "peticionarIntermediariaDiversa", "0000001")
        Dim corpo = XElement.Load(Path.Combine(recebido, "Mensagem.xml")).Element("MessageBody")
        Dim peticao = corpo.Element("Peticao")
        Assert.Equal("9601 0009602-10.1996.8.26.9601 9601 PetInter9602_1.pdf Prefeitura Municipal de Orvalia PetInter9602_2.pdf 9601",
                     $"{peticao.@Foro} {peticao.@Processo} {peticao.<Tipo>.Value} {peticao.@NomePeticao} {corpo.<Partes>.<Parte>.@Nome} {corpo...<Documento>.@Nome} {corpo...<Documento>.@Tipo}")
        TORRAVO.Utils.ZipHelper.ExtractZip(Path.Combine(recebido, "Documentos.zip"), Path.Combine(recebido, "Documentos"))
        Assert.Equal({"PetInter9602_1.pdf", "PetInter9602_2.pdf"}, Directory.GetFiles(Path.Combine(recebido, "Documentos")).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n))

        Dim protocolo = XElement.Load(Path.Combine(recebido, "Resposta.xml")).Descendants("Protocolo").Single().Value
        Assert.Equal($"2 {protocolo} 9601", Sql("SELECT CONCAT(cdStatus, ' ', dsProtocolo, ' ', cdEnvio) FROM SAJ_PetIntermediaria WHERE cdProcesso = 9602"))
        Assert.StartsWith($"9601 Recibo de entrega da manifestação processual sob número {protocolo} em ", CStr(Sql("SELECT CONCAT(cdFase, ' ', dsTextoFase) FROM Andamento WHERE cdProcesso = 9602")))
        Assert.Equal("9601 9601", Sql("SELECT CONCAT(cdEnvio, ' ', cdFase) FROM Processo WHERE cdProcesso = 9602"))
        Assert.Equal(2, CInt(Sql("SELECT SITUACAO FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1996 AND NUMERO = 9602")))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9602")))
    End Sub

    ''' <summary>
    ''' The list follows the type of petition: initial petitions of processos 9600-9649, then all intermediate ones
    ''' without a filter, then all initial ones again without a filter lists processo 9601, not the petition of 9602.
    ''' </summary>
    <Fact>
    Public Sub ListaSegueOTipoDePeticao()
        Dim tela As Object = AbreTela("mnuIntegraProcessosSAJ", "frmIntegraProcSAJ")
        tela.mskcdProcessoInicial.Text = "9600"
        tela.mskcdProcessoFinal.Text = "9649"
        tela.tabDados.Tab = 1
        tela.tabDados.Tab = 0
        tela.optPetIntermediaria.Value = True
        tela.mskcdProcessoInicial.Text = ""
        tela.mskcdProcessoFinal.Text = ""
        tela.tabDados.Tab = 1
        tela.tabDados.Tab = 0
        tela.optPetInicial.Value = True
        tela.tabDados.Tab = 1
        TorravoPCSessao.Espera(Function() False, 0)
        Dim listados = DirectCast(Membro(tela, "loctabProcessos"), Array).Cast(Of Object)().Skip(1).Select(Function(p) CInt(p.cdProcesso)).ToList()
        FechaTela(tela)
        Assert.Contains(9601, listados)
        Assert.DoesNotContain(9602, listados)
    End Sub

End Class

''' <summary>The certificates the SAJ and TJE tests make and put in the user's store for the program's signing.</summary>
Friend Module CertificadosDeTeste

    ''' <summary>
    ''' A certificate made by the test, in the user's store (an earlier run's that did not end taken out first), with
    ''' its key in Mono's key container (named by the SHA-256 of the certificate's signed part), as Mono's store keeps
    ''' the certificate alone. Now and then Mono's store does not give a certificate its key back: another is made.
    ''' </summary>
    Public Function NoRepositorio(nome As String, Optional cnpj As String = Nothing) As X509Certificate2
        Using store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            store.Open(OpenFlags.ReadWrite)
            store.RemoveRange(store.Certificates.Find(X509FindType.FindBySubjectName, nome, False))
        End Using
        For tentativa = 1 To 10
            Dim certificado = Gera(nome, cnpj)
            Using store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
                store.Open(OpenFlags.ReadWrite)
                store.Add(certificado)
            End Using
            Using chave As New RSACryptoServiceProvider(ContainerDaChave(certificado))
                chave.ImportParameters(DirectCast(certificado.PrivateKey, RSA).ExportParameters(True))
                chave.PersistKeyInCsp = True
            End Using
            Using store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
                store.Open(OpenFlags.ReadOnly)
                If store.Certificates.Find(X509FindType.FindByThumbprint, certificado.Thumbprint, False)(0).HasPrivateKey Then Return certificado
            End Using
            Retira(certificado)
        Next
        Throw New InvalidOperationException("O repositório de certificados não devolve a chave do certificado de teste.")
    End Function

    Public Sub Retira(certificado As X509Certificate2)
        Using store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            store.Open(OpenFlags.ReadWrite)
            store.Remove(certificado)
        End Using
        Using chave As New RSACryptoServiceProvider(ContainerDaChave(certificado))
            chave.PersistKeyInCsp = False
        End Using
    End Sub

    Private Function ContainerDaChave(certificado As X509Certificate2) As CspParameters
        Dim assinado = New X509CertificateParser().ReadCertificate(certificado.RawData).GetTbsCertificate()
        Using sha As SHA256 = SHA256.Create()
            Return New CspParameters With {.KeyContainerName = String.Concat(sha.ComputeHash(assinado).Select(Function(x) x.ToString("X2")))}
        End Using
    End Function

    ''' <summary>A self-signed RSA certificate with its private key (CN nome; the CNPJ, where given, as ICP-Brasil's), made here for signing.</summary>
    Private Function Gera(nome As String, cnpj As String) As X509Certificate2
        Dim geradorChaves As New RsaKeyPairGenerator()
        geradorChaves.Init(New KeyGenerationParameters(New SecureRandom(), 1024))
        Dim chaves = geradorChaves.GenerateKeyPair()
        Dim titular As New X509Name("CN=" & nome)
        Dim gerador As New X509V3CertificateGenerator()
        gerador.SetSerialNumber(BigInteger.ValueOf(DateTime.Now.Ticks))
        gerador.SetIssuerDN(titular)
        gerador.SetSubjectDN(titular)
        gerador.SetNotBefore(DateTime.UtcNow.AddDays(-1))
        gerador.SetNotAfter(DateTime.UtcNow.AddDays(1))
        gerador.SetPublicKey(chaves.Public)
        If cnpj IsNot Nothing Then
            gerador.AddExtension(X509Extensions.SubjectAlternativeName, False, New GeneralNames(New GeneralName(GeneralName.OtherName,
                New DerSequence(New DerObjectIdentifier("2.16.76.1.3.3"), New DerTaggedObject(True, 0, New DerOctetString(Encoding.ASCII.GetBytes(cnpj)))))))
        End If
        Dim pkcs12 = New Pkcs12StoreBuilder().Build()
        pkcs12.SetKeyEntry("teste", New AsymmetricKeyEntry(chaves.Private), {New X509CertificateEntry(gerador.Generate(New Asn1SignatureFactory("SHA256WITHRSA", chaves.Private)))})
        Using pfx As New MemoryStream()
            pkcs12.Save(pfx, "teste".ToCharArray(), New SecureRandom())
            Return New X509Certificate2(pfx.ToArray(), "teste", X509KeyStorageFlags.Exportable Or X509KeyStorageFlags.PersistKeySet)
        End Using
    End Function

End Module
