' Drives the program's TJE integration end to end against a local stub of the court service. xUnit
' makes a new instance for each test. Its constructor opens the program session, wipes and reseeds
' fixed-code rows, points the system and SAJ parameters at this scenario, installs a signing
' certificate and starts the stub, and Dispose undoes those steps. Tests open the program's forms
' by late binding and press their buttons. They then check the stub's folder for what reached the
' court and the database for what came back.
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports LannoLia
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
''' 019's TJE integration (default municipality in RJ) behind the licence check (TorravoPCSessao): a petição
''' intermediária sent from Integra Processos SAJ to the TJ's MNI replacement (stubs/TJService, 127.0.0.1:8733), signed
''' with a certificate the test makes, the protocol coming back into the program's tables; the process consulted there
''' from Consulta Processos TJE. Codes 9650-9699 (965-969 where a field holds three digits).
''' </summary>
Public Class TorravoPCIntegracoesTJETests
    Implements IDisposable, IClassFixture(Of SubstitutosIntegracoes)

    ''' <summary>
    ''' The 20 digits follow the CNJ layout NNNNNNN-DD.AAAA.J.TR.OOOO: sequence 0009651, check
    ''' digits 50, year 2024, segment 8, court 19, origin 0965, shown by the consultation form as
    ''' 0009651-50.2024.8.19.0965.
    ''' </summary>
    Private Const NUMERO_TJ As String = "00096515020248190965"
    ''' <summary>
    ''' Used both as the test certificate's name and as dsNomeAmigavelCertPeticao in Configura, so
    ''' the program's certificate settings lead to the certificate made here.
    ''' </summary>
    Private Const NOME_CERTIFICADO As String = "PROCURADORIA TJE TESTE 96"
    Private ReadOnly Substitutos As SubstitutosIntegracoes
    Private ReadOnly _host As HostDosTestes
    Private ParametrosAntes As Dictionary(Of String, Object)
    ''' <summary>
    ''' Column name to original value for the seven ParametroSAJ columns Configura overwrites;
    ''' Dispose rebuilds an UPDATE from it.
    ''' </summary>
    Private ParametroSAJAntes As Dictionary(Of String, Object)
    Private ReadOnly Certificado As X509Certificate2

    ''' <summary>
    ''' The session opens before any SQL or reflection into the program, and Limpa runs before
    ''' Referencias so rows left by an aborted run cannot clash with the fixed keys; the stub starts
    ''' once data and certificate are in place.
    ''' </summary>
    Public Sub New(substitutos As SubstitutosIntegracoes)
        Me.Substitutos = substitutos
        _host = AbreSessao()
        ' As Main leaves it: only the ODBC database is open (other classes leave theirs here, closed since).
        modTALMERIA.glbDatabase = Nothing
        Limpa()
        Referencias()
        Configura()
        ' Made with the same CNPJ as Pessoa 9651 and the manifestante identifier the tests save.
        Certificado = CertificadosDeTeste.NoRepositorio(NOME_CERTIFICADO, "12345678000195")
        substitutos.IniciaTJ()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Try/Finally closes the program session even when stopping the stub, removing the
        ' certificate or the cleanup throws.
        Try
            Substitutos.ParaTJ()
            CertificadosDeTeste.Retira(Certificado)
            Limpa()
            RestauraParametroSistema(ParametrosAntes)
            ' Builds "UPDATE ParametroSAJ SET inIntegracaoSAJ = @p0, cdFasePeticaoIntermediaria =
            ' @p1, ..." up to @p6; a dictionary's Keys and Values enumerate in matching order, so
            ' each @pN receives its own column's saved value.
            Sql("UPDATE ParametroSAJ SET " & String.Join(", ", ParametroSAJAntes.Keys.Select(Function(n, i) $"{n} = @p{i}")), ParametroSAJAntes.Values.ToArray())
        Finally
            TorravoPCSessao.Fecha()
        End Try
    End Sub

    ''' <summary>
    ''' Called from both the constructor and Dispose, so each DELETE must also work when nothing
    ''' matches, which a DELETE with no rows does.
    ''' </summary>
    Private Shared Sub Limpa()
        ' These rows are found through the documents of NUMERO_TJ, so this statement has to run
        ' before those documents are deleted.
        Sql("DELETE FROM ProcessoTJDocumentoParametro WHERE Documento IN (SELECT Documento FROM ProcessoTJDocumento WHERE Numero = @p0)", NUMERO_TJ)
        For Each tabela In {"ProcessoTJDocumento", "ConsultaProcessoTJDocumento", "ConsultaProcessoTJDadoBasico"}
            Sql($"DELETE FROM {tabela} WHERE Numero = @p0", NUMERO_TJ)
        Next
        ' Rows that refer to another table go before that table (processo children before
        ' Processo, Vara before Orgao, Assunto and TipoAcao before Area); cdArea is cleared by
        ' 965-969 because it holds three digits, and UnidadeFederacao is left alone.
        For Each comando In {"DELETE FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO WHERE ID_PROCESSO_CDPROCESSO BETWEEN 9650 AND 9699",
                             "DELETE FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1996 AND NUMERO BETWEEN 9650 AND 9699",
                             "DELETE FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso BETWEEN 9650 AND 9699",
                             "DELETE FROM SAJ_Integracao WHERE cdProcesso BETWEEN 9650 AND 9699",
                             "DELETE FROM SAJ_PetIntermediaria WHERE cdProcesso BETWEEN 9650 AND 9699",
                             "DELETE FROM DocumentoProcesso WHERE cdProcesso BETWEEN 9650 AND 9699",
                             "DELETE FROM Andamento WHERE cdProcesso BETWEEN 9650 AND 9699",
                             "DELETE FROM RepresentanteProcesso WHERE cdProcesso BETWEEN 9650 AND 9699",
                             "DELETE FROM PessoaProcesso WHERE cdProcesso BETWEEN 9650 AND 9699",
                             "DELETE FROM Processo WHERE cdProcesso BETWEEN 9650 AND 9699",
                             "DELETE FROM Envio WHERE cdEnvio BETWEEN 9650 AND 9699",
                             "DELETE FROM TJE_Manifestante WHERE cdPessoa BETWEEN 9650 AND 9699",
                             "DELETE FROM Pessoa WHERE cdPessoa BETWEEN 9650 AND 9699",
                             "DELETE FROM Assunto WHERE cdArea BETWEEN 965 AND 969",
                             "DELETE FROM TipoAcao WHERE cdArea BETWEEN 965 AND 969",
                             "DELETE FROM Area WHERE cdArea BETWEEN 965 AND 969",
                             "DELETE FROM Vara WHERE cdOrgao BETWEEN 9650 AND 9699",
                             "DELETE FROM Orgao WHERE cdOrgao BETWEEN 9650 AND 9699",
                             "DELETE FROM Fase WHERE cdFase BETWEEN 9650 AND 9699",
                             "DELETE FROM SAJ_Assunto WHERE cdAssuntoSAJ BETWEEN 9650 AND 9699",
                             "DELETE FROM SAJ_Competencia WHERE cdCompetenciaSAJ BETWEEN 9650 AND 9699",
                             "DELETE FROM SAJ_Foro WHERE cdForoSAJ BETWEEN 9650 AND 9699",
                             "DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9650 AND 9699"}
            Sql(comando)
        Next
    End Sub

    ''' <summary>
    ''' The default municipality (Velvaren 96, RJ), the author (the prefeitura, the program's client) and a defendant,
    ''' the area, type of action and subject with their TJ codes, an órgão with its TJ foro and a vara, the phase of the
    ''' petição intermediária; processo 9651 of the CDA 1996/9651, distributed at the TJ as NUMERO_TJ, with its petição
    ''' intermediária (a PDF) pending.
    ''' </summary>
    Private Shared Sub Referencias()
        ' RJ may already exist, so it is added only when absent, and Limpa never removes it.
        If CInt(Sql("SELECT COUNT(*) FROM UnidadeFederacao WHERE sgUf = 'RJ'")) = 0 Then Sql("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('RJ', 'Rio de Janeiro')")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf, cdMunicipioTJ) VALUES (9650, 'Velvaren 96', 'RJ', 965)")
        ' The CNPJ here matches the certificate and the manifestante identifier, so author, signer
        ' and manifestante agree.
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9651, 'Prefeitura Municipal de Velvaren 96', 'J', 12345678000195)")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9652, 'Ana Souza 96', 'F', 11122233396)")
        ' The SAJ codes 9650 reappear in the stub's processo.xml as competencia, codigoAssunto and
        ' codigoLocalidade.
        Sql("INSERT INTO SAJ_Competencia (cdCompetenciaSAJ, nmCompetenciaSAJ) VALUES (9650, 'Fazenda Pública 96')")
        Sql("INSERT INTO SAJ_Assunto (cdAssuntoSAJ, nmAssuntoSAJ, cdAssuntoPaiNacional) VALUES (9650, 'Dívida Ativa 96', 9650)")
        Sql("INSERT INTO SAJ_Foro (cdForoSAJ, nmForoSAJ) VALUES (9650, 'Comarca de Velvaren 96')")
        Sql("INSERT INTO Area (cdArea, dsArea, cdCompetenciaSAJ) VALUES (965, 'Fiscal 96', 9650)")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao) VALUES (965, 965, 'Execução Fiscal 96')")
        Sql("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto, cdAssuntoSAJ) VALUES (965, 965, 965, 'Dívida Ativa 96', 9650)")
        Sql("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia, cdForoSAJ) VALUES (9650, 'Fórum de Velvaren 96', 1, 9650)")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara) VALUES (9650, 1, 'Vara Fiscal 96')")
        ' Configura stores 9650 as cdFasePeticaoIntermediaria; the andamento written after an
        ' accepted petition is expected under this phase.
        Sql("INSERT INTO Fase (cdFase, dsFase) VALUES (9650, 'Petição intermediária 96')")
        ' nrDistribuicao is NUMERO_TJ, the number under which the stub keeps the process folder.
        Sql("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, inNatureza, vlCausa, cdArea, cdTipoAcao, cdAssunto, cdOrgao, cdVara, nrDistribuicao, dtDistribuicao) " &
            "VALUES (9651, '1996-04-10', 'A', 'J', 123.45, 965, 965, 965, 9650, 1, @p0, '1996-04-11')", NUMERO_TJ)
        ' Pessoa 9651 is the principal party flagged as client (inCliente 'S'), the person whose
        ' manifestante the petition test requires; 9652 is a principal party without that flag.
        Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inCliente, inTipoPessoa) VALUES (9651, 9651, 'S', 'S', 1), (9651, 9652, 'S', NULL, 2)")
        ' The CDA's XML repeats the row's year, number, total and debtor; SITUACAO starts at 0 and
        ' PeticaoIntermediariaTJE expects 2 after the accepted petition.
        Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, XML_CDA, VALOR_TOTAL, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, NR_VERSAO, INTEGRADO, TIPO_CADASTRO, NUMERO_CADASTRO) " &
            "VALUES (1996, 9651, @p0, 123.45, '1996-03-01', '1996-03-01', 0, 1, 1, 1, 9651)",
            "<CDAe Id=""9651""><DataGeracao>1996-03-01T00:00:00</DataGeracao><Ano>1996</Ano><Numero>9651</Numero><Situacao>0</Situacao><Dados><Versao Numero=""1"">" &
            "<DataAtualizacao>1996-03-01T00:00:00</DataAtualizacao><AnoProcesso>0</AnoProcesso><NumeroProcesso>0</NumeroProcesso><PartePassiva><Pessoa><Tipo>F</Tipo>" &
            "<CpfCnpj><Cpf>11122233396</Cpf></CpfCnpj><NomeRazaoSocial>Ana Souza 96</NomeRazaoSocial></Pessoa></PartePassiva><Lancamentos><Lancamento><CodigoTributo>1</CodigoTributo>" &
            "<Ano>1995</Ano><Valores><Principal><Valor>123.45</Valor><FundamentoLegal>Lei 96</FundamentoLegal></Principal>" &
            "<Juros><Valor>0</Valor></Juros><Multa><Valor>0</Valor></Multa><Correcao><Valor>0</Valor></Correcao></Valores></Lancamento></Lancamentos></Versao></Dados></CDAe>")
        ' The CDA's ID is not supplied by the insert above, so the link reads it back by year and
        ' number.
        Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) SELECT ID, 9651 FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1996 AND NUMERO = 9651")
        ' cdStatus 1 is the starting status; the test sees it become 3 after the refused run and 2
        ' after the accepted one.
        Sql("INSERT INTO SAJ_PetIntermediaria (cdProcesso, nrSequenciaDoc, cdStatus, cdTipoDiversa) VALUES (9651, 1, 1, 1)")
        ' INSERT ... SELECT takes cdPetIntermediariaSAJ from the petition row just inserted, since
        ' that insert does not set it; nrSequencia 1 matches nrSequenciaDoc 1.
        Sql("INSERT INTO DocumentoProcesso (cdProcesso, nrSequencia, dsDocumento, sbDocumento, dtGravaDoc, cdTipoDocumento, cdPetIntermediariaSAJ) " &
            "SELECT 9651, 1, 'Petição de acordo 96', @p0, '1996-05-02', 3, cdPetIntermediariaSAJ FROM SAJ_PetIntermediaria WHERE cdProcesso = 9651", Pdf())
    End Sub

    ''' <summary>A one-page PDF.</summary>
    Private Shared Function Pdf() As Byte()
        ' Catalog, page tree and one 595 x 842 point page (A4) in ASCII; every call returns equal
        ' bytes, so stored and returned content can be compared with a fresh call.
        Return Encoding.ASCII.GetBytes("%PDF-1.4" & vbLf & "1 0 obj <</Type /Catalog /Pages 2 0 R>> endobj" & vbLf &
                                       "2 0 obj <</Type /Pages /Kids [3 0 R] /Count 1>> endobj" & vbLf &
                                       "3 0 obj <</Type /Page /Parent 2 0 R /MediaBox [0 0 595 842]>> endobj" & vbLf &
                                       "trailer <</Root 1 0 R>>" & vbLf & "%%EOF")
    End Function

    ''' <summary>
    ''' The customisation (ParametroSistema: default municipality, next shipment; ParametroSAJ: integration on, the
    ''' phase, the petition certificate), put back as it was afterwards.
    ''' </summary>
    Private Sub Configura()
        ParametrosAntes = GuardaParametroSistema()
        ' cdProximoEnvio 9651 keeps the envio the integration creates inside the range Limpa
        ' clears; the accepted petition is expected with cdEnvio 9652.
        Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = 9650, cdProximoEnvio = 9651")
        Dim colunas = {"inIntegracaoSAJ", "cdFasePeticaoIntermediaria", "dsLocalArmazenamentoCertPeticao", "dsNomeArmazenamentoCertPeticao", "dsNomeAmigavelCertPeticao", "inSelecionarCertificadoPeticao", "AMBIENTE_HOMOLOGACAO"}
        ' One scalar query per column, read before the update below overwrites it.
        ParametroSAJAntes = colunas.ToDictionary(Function(c) c, Function(c) Sql($"SELECT {c} FROM ParametroSAJ"))
        Sql("UPDATE ParametroSAJ SET inIntegracaoSAJ = 'S', cdFasePeticaoIntermediaria = 9650, dsLocalArmazenamentoCertPeticao = 'CurrentUser', " &
            "dsNomeArmazenamentoCertPeticao = 'My', dsNomeAmigavelCertPeticao = @p0, inSelecionarCertificadoPeticao = 'N', AMBIENTE_HOMOLOGACAO = 1", NOME_CERTIFICADO)
    End Sub

    ''' <summary>The manifestante of a person, saved through the program's own TJE_ManifestanteBLL (which keeps the password XOR'ed).</summary>
    Private Shared Sub GravaManifestante(cdPessoa As Integer, identificador As String, senha As String)
        ' With throwOnError True, a missing type fails here instead of returning Nothing.
        Dim tipo As Type = TorravoPCSessao.Programa.GetType("Torravo.PC.TJE_ManifestanteBLL", True)
        ' The True argument lets Activator use a non-public parameterless constructor.
        Dim manifestante As Object = Activator.CreateInstance(tipo, True)
        ' These members are resolved by late binding at run time, so a renamed property fails only
        ' when this line runs.
        manifestante.cdPessoa = cdPessoa
        manifestante.ideManifestante = identificador
        manifestante.dsSenhaManifestante = senha
        Assert.True(CBool(manifestante.funAtualiza()))
    End Sub

    ''' <summary>
    ''' Processo 9651 as the TJ's replacement keeps it since its distribution (its data file): the header, the parties,
    ''' the distribution and the petição inicial (a page).
    ''' </summary>
    Private Sub ProcessoNoTJ()
        ' Every element below is created in this MNI namespace.
        Dim mni As XNamespace = "http://www.cnj.jus.br/intercomunicacao-2.2.2"
        ' CreateDirectory returns the folder even if it already exists; the stub keeps a process
        ' as a folder named by its court number.
        Dim pasta = Directory.CreateDirectory(Path.Combine(Substitutos.PastaTJ, NUMERO_TJ)).FullName
        ' One polo holding one party; AT and PA come back in the consultation as Exequente and
        ' Executado.
        Dim parte = Function(polo As String, nome As String) New XElement(mni + "polo", New XAttribute("polo", polo),
                                                                         New XElement(mni + "parte", New XAttribute("relacionamentoProcessual", "CP"), New XElement(mni + "pessoa", New XAttribute("nome", nome))))
        Dim parametro = Function(nome As String, valor As Object) New XElement(mni + "outroParametro", New XAttribute("nome", nome), New XAttribute("valor", valor))
        ' Call lets a method of a New expression stand as a statement. The movement's
        ' idDocumentoVinculado 1 points at idDocumento 1 ("Doc(s) vinculado(s): 1"),
        ' NUMERO_FOLHA_VIRTUAL 1 becomes page 1, and the Base64 content is expected back byte for
        ' byte in ProcessoTJDocumento.
        Call New XElement(mni + "processo", New XAttribute("folhas", 1),
            New XElement(mni + "dadosBasicos", New XAttribute("numero", NUMERO_TJ), New XAttribute("competencia", 9650), New XAttribute("classeProcessual", 1116),
                         New XAttribute("codigoLocalidade", 9650), New XAttribute("nivelSigilo", 0), New XAttribute("dataAjuizamento", "19960411100000"),
                         parte("AT", "Prefeitura Municipal de Velvaren 96"), parte("PA", "Ana Souza 96"),
                         New XElement(mni + "assunto", New XAttribute("principal", True), New XElement(mni + "assuntoLocal", New XAttribute("codigoAssunto", 9650), New XAttribute("descricao", "Dívida Ativa 96"), New XAttribute("codigoPaiNacional", 9650))),
                         parametro("INSTANCIA", 1), parametro("DESC_CLASSE", "Execução Fiscal"), parametro("DESC_ASSUNTO", "Dívida Ativa 96"), parametro("LOCAL_PROCESSO", "Cartório 96"),
                         New XElement(mni + "valorCausa", "123.45"), New XElement(mni + "orgaoJulgador", New XAttribute("codigoOrgao", 9650), New XAttribute("nomeOrgao", "Vara Fiscal 96"))),
            New XElement(mni + "movimento", New XAttribute("identificadorMovimento", 1), New XAttribute("dataHora", "19960411100000"),
                         New XElement(mni + "movimentoLocal", New XAttribute("codigoMovimento", 26), New XAttribute("codigoPaiNacional", 26), New XAttribute("descricao", "Distribuição")),
                         New XElement(mni + "idDocumentoVinculado", 1)),
            New XElement(mni + "documento", New XAttribute("idDocumento", 1), New XAttribute("tipoDocumento", 58), New XAttribute("descricao", "Petição inicial 96"), New XAttribute("nivelSigilo", 0),
                         New XAttribute("tipoDocumentoLocal", 14), New XAttribute("dataHora", "19960411100000"), New XElement(mni + "conteudo", Convert.ToBase64String(Pdf())),
                         parametro("NUMERO_FOLHA_VIRTUAL", 1))).Save(Path.Combine(pasta, "processo.xml"))
    End Sub

    ''' <summary>Integra Processos SAJ, petições intermediárias of processo 9651, all ticked, integrated.</summary>
    Private Function Integra() As String
        ' tela is late bound, so every control name below is resolved at run time.
        Dim tela As Object = AbreTela("mnuIntegraProcessosSAJ", "frmIntegraProcSAJ")
        tela.optPetIntermediaria.Value = True
        tela.mskcdProcessoInicial.Text = "9651"
        tela.mskcdProcessoFinal.Text = "9651"
        ' Tab 1 holds the process grid; exactly one row is expected, the pending petition of 9651.
        tela.tabDados.Tab = 1
        ' Espera with a condition that never holds and a zero limit is called after each action
        ' whose result is read next.
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.True(CInt(tela.trgProcessos.Rows) = 1, Msgs())
        tela.cmdTodos.PerformClick()
        ' Counted before the click so Msgs(antes) returns only the integration's messages, the
        ' confirmation and the result, joined by " | ".
        Dim antes As Integer = _host.Mensagens.Count
        tela.cmdIntegra.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        FechaTela(tela)
        Return Msgs(antes)
    End Function

    ''' <summary>
    ''' The petição intermediária of processo 9651: without the client's manifestante it is refused with the program's
    ''' inconsistency and flagged inconsistent; with it, it reaches the TJ's replacement (signed, with the manifestante's
    ''' credentials) and is joined to the process there; its protocol and date, the andamento and the court's receipt
    ''' come back into the program's tables.
    ''' </summary>
    <Fact>
    Public Sub PeticaoIntermediariaTJE()
        ProcessoNoTJ()
        Assert.Equal("Deseja efetuar a integração de 1 processo(s)? | Processos integrados: 0." & Environment.NewLine & "Processos com erro: 1.", Integra())
        ' The refusal is recorded under the phase 'Pet. Intermediária' with the program's own
        ' message.
        Assert.Equal("Deve ser informado o manifestante do processo.", Sql("SELECT dsMensagem FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9651 AND dsFaseIntegracao = 'Pet. Intermediária'"))
        Assert.Equal(3, CInt(Sql("SELECT cdStatus FROM SAJ_PetIntermediaria WHERE cdProcesso = 9651")))

        GravaManifestante(9651, "12345678000195", "senha96")
        Dim mensagens = Integra()
        ' On failure the latest inconsistency for 9651 is shown, which tells why the program
        ' rejected the petition.
        Assert.True(mensagens = "Deseja efetuar a integração de 1 processo(s)? | Processos integrados: 1." & Environment.NewLine & "Processos com erro: 0.",
                    mensagens & " | " & CStr(Sql("SELECT TOP 1 dsMensagem FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9651 ORDER BY cdInconsistencia DESC")))
        ' The stub writes one file per delivered manifestação, named by the protocol it issued; a
        ' single file means only the second run reached it.
        Dim entregas = Directory.GetFiles(Path.Combine(Substitutos.PastaTJ, NUMERO_TJ, "manifestacoes"))
        Assert.Single(entregas)
        ' The file name without extension is the protocol, against which every later assertion
        ' compares.
        Dim protocolo = Path.GetFileNameWithoutExtension(entregas(0))
        Dim entrega = XElement.Load(entregas(0))
        ' Matching by LocalName ignores namespaces; the manifestante must be the CNPJ saved as
        ' identifier.
        Assert.Equal("12345678000195", entrega.Descendants().First(Function(e) e.Name.LocalName = "idManifestante").Value)
        Assert.Equal("Petição de acordo 96", entrega.Descendants().First(Function(e) e.Name.LocalName = "documento").@descricao)
        Assert.Contains("Juntada de Petição - protocolo " & protocolo, File.ReadAllText(Path.Combine(Substitutos.PastaTJ, NUMERO_TJ, "processo.xml")))
        ' Expected as status 2, the stub's protocol and envio 9652, e.g. "2 <protocol> 9652".
        Assert.Equal($"2 {protocolo} 9652", Sql("SELECT CONCAT(cdStatus, ' ', dsProtocolo, ' ', cdEnvio) FROM SAJ_PetIntermediaria WHERE cdProcesso = 9651"))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso = 9651")))
        Assert.Equal(2, CInt(Sql("SELECT SITUACAO FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1996 AND NUMERO = 9651")))
        ' Phase 9650 is cdFasePeticaoIntermediaria from Configura; the date after " em " varies,
        ' so only the start is compared.
        Assert.StartsWith($"9650 Recibo de entrega da manifestação processual sob número {protocolo} em ", CStr(Sql("SELECT TOP 1 CONCAT(cdFase, ' ', dsTextoFase) FROM Andamento WHERE cdProcesso = 9651 ORDER BY nrSequencia DESC")))
        Dim recibo = DirectCast(Sql("SELECT sbDocumento FROM DocumentoProcesso WHERE cdProcesso = 9651 AND dsDocumento = 'Recibo de entrega da manifestação processual'"), Byte())
        ' Code page 28591 (Latin-1) maps each byte to one character, so the protocol text can be
        ' found in the receipt's raw bytes.
        Assert.Contains("Protocolo: " & protocolo, Encoding.GetEncoding(28591).GetString(recibo))
    End Sub

    ''' <summary>
    ''' Processo 9651 in Processos, with its lawyer (9653), whose representation is kept as to be summoned under a number
    ''' past 32767: the TJE's representatives show him with it.
    ''' </summary>
    <Fact>
    Public Sub ProcessoCarregaRepresentanteTJE()
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9653, 'Paulo Procurador 96', 'Paulo Procurador 96', 'F', 55566677796)")
        Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inTipoPessoa) VALUES (9651, 9653, 'S', 3)")
        ' SET IDENTITY_INSERT holds for a session, so it shares a batch with the insert that gives
        ' id 40000 explicitly; 40000 exceeds 32767, the largest Int16.
        Sql("SET IDENTITY_INSERT RepresentanteProcesso ON; INSERT INTO RepresentanteProcesso (idRepresentanteProcesso, cdProcesso, cdPessoa, inIntimacao) VALUES (40000, 9651, 9653, 1)")
        Dim tela As Object = AbreTela("mnuManProcessos", "frmProcesso")
        ' Typing the code and moving on to mskCdArea loads processo 9651, whose representatives
        ' the next lines read.
        Digita(tela, tela.mskcdProcesso, "9651", tela.mskCdArea)
        Dim representantes As Object = Membro(tela, "glfTJETabRepresentanteProcesso")
        ' Entries are read from index 1, so an upper bound of 1 means a single representative.
        Assert.True(UBound(representantes) = 1, Msgs())
        ' The id must come back as 40000 in full, and inIntimacao 1 as True.
        Assert.Equal(40000, CInt(representantes(1).idRepresentanteProcesso))
        Assert.True(CBool(representantes(1).inIntimacao))
        FechaTela(tela)
    End Sub

    ''' <summary>
    ''' Consulta Processos TJE: a number the program does not hold is refused; processo 9651, typed by its number, is
    ''' asked of the TJ's replacement with the client's manifestante; its header, parties and movements and its documents
    ''' (with their content) are kept in the program's tables and shown.
    ''' </summary>
    <Fact>
    Public Sub ConsultaProcessoTJE()
        ' The stub must hold processo.xml and the client its manifestante before the consultation
        ' asks for the process.
        ProcessoNoTJ()
        GravaManifestante(9651, "12345678000195", "senha96")
        Dim tela As Object = AbreTela("mnuConProcessoTJ", "frmConsultaProcessosTJ")
        ' A number the program does not hold is refused; processo 9651's is listed.
        Dim antes As Integer = _host.Mensagens.Count
        ' Sequence 0009651 and check digits 50 (000965150), 2024, 8, 19 and 0965 add up to
        ' NUMERO_TJ; 000965199 carries check digits 99, which the program does not hold, so only
        ' it raises the refusal and only the second is listed.
        For Each numero In {"000965199", "000965150"}
            tela.mskNumeroVerificador.Text = numero
            tela.mskAno.Text = "2024"
            tela.mskSegmento.Text = "8"
            tela.mskEF.Text = "19"
            tela.mskUnidadeOrigemProcesso.Text = "0965"
            tela.cmdIncluir.PerformClick()
        Next
        Assert.Equal("Processo não foi localizado na base de dados.", Msgs(antes))
        Assert.Equal(1, CInt(tela.trgProcessos.Rows))
        antes = _host.Mensagens.Count
        ' Visualizar (column 2) of the listed processo.
        tela.GetType().GetMethod("trgProcessos_ClickOnPoint", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tela, {1, 2S, 1S, False})
        TorravoPCSessao.Espera(Function() False, 0)
        ' No new message means the consultation raised no error; otherwise the messages are shown.
        Assert.True(_host.Mensagens.Count = antes, Msgs(antes))
        ' Each general-data item becomes "term: content" so whole entries can be matched.
        Dim dados = DirectCast(Membro(tela, "_DadosGerais"), Array).Cast(Of Object)().Select(Function(d) $"{d.dsTermo}: {d.dsConteudo}").ToList()
        Assert.Contains("Número de Distribuição: 0009651-50.2024.8.19.0965", dados)
        Assert.Contains("Exequente: Prefeitura Municipal de Velvaren 96", dados)
        Assert.Contains("Executado: Ana Souza 96", dados)
        Assert.Contains("Ação: Dívida Ativa 96", dados)
        Assert.Contains("Tipo do Movimento: Distribuição", dados)
        Assert.Contains("Doc(s) vinculado(s): 1", dados)
        Dim documentos = DirectCast(Membro(tela, "_Documentos"), Array).Cast(Of Object)().Select(Function(d) $"{d.Documento} {d.Pagina} {d.Descricao}").ToList()
        Assert.Equal({"1 1 Petição inicial 96"}, documentos)
        FechaTela(tela)
        ' After the form closes, the tables still hold what the consultation stored: the PDF
        ' exactly as sent and one basic-data row for the number.
        Assert.Equal(Pdf(), Sql("SELECT Conteudo FROM ProcessoTJDocumento WHERE Numero = @p0 AND Documento = 1", NUMERO_TJ))
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM ConsultaProcessoTJDadoBasico WHERE Numero = @p0", NUMERO_TJ)))
    End Sub

End Class
