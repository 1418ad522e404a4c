' An instance is created and disposed around each test under xUnit. The constructor opens the
' database through a DAO ODBC workspace, points both session globals at it, routes the program's
' messages to Host, and clears the year-2031 CDAs; Dispose clears them again, closes the database
' and empties the connection pools. Host collects every message and error the services raise. A
' test that ends with Assert.Empty(_host.Mensagens) thereby shows that nothing was reported along
' the way. CDAe is deserialized with XmlSerializer, or written raw into SQL, wherever a test needs
' a stored CDA.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Threading
Imports System.Xml.Serialization
Imports IXRORA.Controlador
Imports IXRORA.Dominio
Imports LannoLia
Imports VBLibrary
Imports Xunit

''' <summary>
''' 014's controllers as 019's screens call them (ProcessoControlador, CertidaoDividaAtivaControlador), through 018's
''' services, on the program's database in the SQL Server replacement (stubs/SqlServer, port in SQLSERVER_STUB_PORT),
''' opened as LannoLia's session holds it (glbDataBaseODBC, glbDatabase). The seed holds processo 1; the CDAs of year
''' 2031 are the test's own and are removed before and after, as are person, municipality and órgão 9931.
''' </summary>
Public Class IXRORAControladorTests
    Implements IDisposable

    ''' <summary>
    ''' Host overrides the message box and error hooks of clsTALMERIAWin so they record text instead
    ''' of showing anything; supTrataErro returns False after recording.
    ''' </summary>
    Private Class Host
        Inherits clsTALMERIAWin

        ''' <summary>
        ''' Filled by the overrides below and checked for emptiness at the end of tests that expect
        ''' a quiet run.
        ''' </summary>
        Public ReadOnly Mensagens As New List(Of String)

        Public Overrides Sub supMsgBox(parMensagem As String, parEstilo As Integer, parTitulo As String)
            Mensagens.Add(parMensagem)
        End Sub

        Public Overrides Sub supSMsgBox(parMsg As String, parOpcoes As Integer)
            Mensagens.Add(parMsg)
        End Sub

        Public Overrides Function supTrataErro(parErr As Object) As Boolean
            ' parErr is an Object, so Description is read by late binding.
            Mensagens.Add("ERRO: " & CStr(parErr.Description))
            Return False
        End Function
    End Class

    ''' <summary>
    ''' One version with one debtor and one entry: principal 200,25, interest 0, correction 0, fine
    ''' 50,50. The tests read "200,25" back as 200.25. The DTOs' Valor 250.75 equals 200.25 + 50.50.
    ''' The text holds no single quote, so it can go straight into a SQL string literal.
    ''' </summary>
    Private Const CDAe As String =
        "<CDAe Id=""31""><DataGeracao>2031-02-01T00:00:00</DataGeracao><Ano>2031</Ano><Numero>77</Numero><Situacao>0</Situacao>" &
        "<Dados><Versao Numero=""1""><DataAtualizacao>2031-02-01T00:00:00</DataAtualizacao><AnoProcesso>0</AnoProcesso><NumeroProcesso>0</NumeroProcesso>" &
        "<PartePassiva><Pessoa><Tipo>F</Tipo><CpfCnpj><Cpf>55566677788</Cpf></CpfCnpj><NomeRazaoSocial>Bruno Lima</NomeRazaoSocial></Pessoa></PartePassiva>" &
        "<Lancamentos><Lancamento><CodigoTributo>1</CodigoTributo><Ano>2030</Ano><DataLancamento>2030-01-01T00:00:00</DataLancamento><DataVencimento>2030-02-01T00:00:00</DataVencimento>" &
        "<Valores><Principal><Valor>200,25</Valor></Principal><Juros><Valor>0</Valor></Juros><Correcao><Valor>0</Valor></Correcao><Multa><Valor>50,50</Valor></Multa></Valores></Lancamento></Lancamentos>" &
        "</Versao></Dados></CDAe>"

    ''' <summary>
    ''' A new Host comes with each test instance, so messages from one test never reach the next.
    ''' </summary>
    Private ReadOnly _host As New Host

    Private Shared ReadOnly Property Server As String
        Get
            Return "127.0.0.1," & If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        End Get
    End Property

    Public Sub New()
        Dim ws As DAOWorkspace = VB6Methods.DBEngine6.CreateWorkspace("", "", "", DAOEnums.WorkspaceTypeEnum.dbUseODBC)
        ' Both globals get the same DAO database (see the next line), so code reading either one
        ' uses this connection.
        modSUSQL.glbDataBaseODBC = ws.OpenDatabase(Nothing, DAOEnums.DriverPromptEnum.dbDriverNoPrompt, False, "ODBC;DRIVER=SQL Server;SERVER=" & Server & ";UID=sa;PWD=x;DATABASE=PCARCETIL;")
        modTALMERIA.glbDatabase = modSUSQL.glbDataBaseODBC
        modSUSQL.glbPlataforma = Plataforma.SQLServer
        ' From here on, messages raised by the services land in _host.Mensagens.
        modTALMERIA.supConfiguraTALMERIA(_host)
        ' Cleaning before each test too removes rows left by a run that stopped before Dispose.
        RemoverCertidoesDoTeste()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoverCertidoesDoTeste()
        modSUSQL.glbDataBaseODBC.Close()
        ' Empties the SqlClient connection pools, so no pooled connection outlives the test.
        SqlConnection.ClearAllPools()
    End Sub

    Private Shared Sub RemoverCertidoesDoTeste()
        ' The link rows go first, while the subquery can still find the ids of the 2031 CDAs.
        modSUSQL.glbDataBaseODBC.Execute("DELETE FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO WHERE ID_CERTIDAO_DIVIDA_ATIVA IN (SELECT ID FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 2031)")
        modSUSQL.glbDataBaseODBC.Execute("DELETE FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 2031")
    End Sub

    <Fact>
    Public Sub ProcessoEhLidoPeloCodigoEPelaDistribuicao()
        Dim controlador As New ProcessoControlador()

        ' All values checked below come from processo 1 in the seed.
        Dim processo As DTOProcesso = controlador.ObterPeloCodigo(1)
        Assert.Equal(1, processo.Codigo)
        Assert.Equal("0000001-23.2024.8.26.0100", processo.NrDistribuicao)
        Assert.Equal(1, processo.Orgao)
        Assert.Equal(1500D, processo.ValorCausa)
        Assert.Equal(New Date(2024, 1, 2), processo.DataDistribuicao.Value)

        Assert.Equal(1, controlador.ObterPeloNumeroDeDistribuicao("0000001-23.2024.8.26.0100").Codigo)
        ' No process has the code: Nothing, not an error.
        Assert.Null(controlador.ObterPeloCodigo(999999))
        ' Nor has any person the CPF: Nothing, which the batch generation's grid reports as not registered.
        Assert.Null(controlador.ObterDadosPessoaPeloCPFCNPJ("99988877766"))
        Assert.Empty(_host.Mensagens)
    End Sub

    <Fact>
    Public Sub CdaEhGravadaConsultadaEAtualizada()
        Dim controlador As New CertidaoDividaAtivaControlador()
        Dim xml = DirectCast(New XmlSerializer(GetType(CertidaoDividaAtivaXML)).Deserialize(New StringReader(CDAe)), CertidaoDividaAtivaXML)
        ' Valor is 250.75, the sum of the entry's values in CDAe. The PDF bytes are only a header.
        Dim nova As New DTOCertidaoDividaAtiva With {.Ano = 2031, .Numero = 77, .Valor = 250.75D, .ValorUfir = 10.5D, .XML = xml,
                                                    .DataGeracao = New Date(2031, 2, 1), .DataAtualizacao = New Date(2031, 2, 1),
                                                    .Situacao = CertidaoDividaAtivaSituacao.Normal, .NumeroVersao = 1,
                                                    .TipoCadastro = 1, .NumeroCadastro = 4242, .PDF = Text.Encoding.ASCII.GetBytes("%PDF-1.4" & vbLf)}
        Dim id As Integer = controlador.AdicionarCDA(nova)
        Assert.True(id > 0)

        ' Consulted by the year/number range; name and CPF come from the stored CDAe.
        Dim filtro As New IXRORA.Negocio.DTOConsultaCDA With {.AnoInicial = 2031, .NumeroInicial = 77, .AnoFinal = 2031, .NumeroFinal = 77}
        ' Assert.Single fails unless the range 2031/77 to 2031/77 returns exactly one CDA.
        Dim achada = Assert.Single(controlador.ConsultarCDA(filtro))
        Assert.Equal(id, achada.ID)
        Assert.Equal("Bruno Lima", achada.Nome)
        Assert.Equal("55566677788", achada.CPFCNPJ)
        Assert.Equal(250.75D, achada.Valor)
        Assert.True(achada.Integrado)
        ' Year and number are unique.
        Assert.Throws(Of Exception)(Function() controlador.AdicionarCDA(nova))

        ' Updated: taken out of the integration, then (linked to processo 1) ajuizada with its process.
        Assert.True(DirectCast(controlador, ICertidaoDividaAtivaControlador).AtualizaCDAIntegrada({id}, False))
        Assert.False(controlador.ObterPeloId(id).Integrado)
        filtro.Integrada = True
        Assert.Equal(id, Assert.Single(controlador.ConsultarCDA(filtro)).ID)

        ' The link to processo 1 is inserted in plain SQL; AtualizaPC then changes the situation
        ' of the CDAs linked to that process.
        modSUSQL.glbDataBaseODBC.Execute("INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) VALUES (" & id & ", 1)")
        controlador.AtualizaPC(1, CShort(CertidaoDividaAtivaSituacao.Ajuizada))
        Assert.Equal(CertidaoDividaAtivaSituacao.Ajuizada, controlador.ObterPeloId(id).Situacao)
        ' The predicate overload of Assert.Single requires exactly one linked CDA with this id.
        Dim vinculada = Assert.Single(New ProcessoControlador().ObterCertidoesVinculadasAoProcesso(1), Function(c) c.ID = id)
        ' These values come from the stored XML's entry, so "200,25" reads as 200.25 and "50,50"
        ' as 50.5.
        Assert.Equal(200.25, vinculada.ValorPrincipal)
        Assert.Equal(50.5, vinculada.ValorMulta)
        Assert.Empty(_host.Mensagens)
    End Sub

    <Fact>
    Public Sub ProcessoComCdaVinculadaSemJurosDaErroENaoPareceInexistente()
        ' A linked CDA whose entry lacks its interest cannot be mapped: the lookup fails instead of returning Nothing.
        modSUSQL.glbDataBaseODBC.Execute("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, XML_CDA, VALOR_TOTAL, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, TIPO_CADASTRO, NUMERO_CADASTRO) VALUES (2031, 78, '" &
                                         CDAe.Replace("<Juros><Valor>0</Valor></Juros>", "") & "', 1, '2031-02-01', '2031-02-01', 0, 1, 1)")
        ' The constructor removed every other 2031 CDA, so this links only the one just inserted.
        modSUSQL.glbDataBaseODBC.Execute("INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) SELECT ID, 1 FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 2031")
        Assert.ThrowsAny(Of Exception)(Function() New ProcessoControlador().ObterPeloCodigo(1))
    End Sub

    ''' <summary>The first column of the query's first row, Nothing when NULL.</summary>
    Private Shared Function Valor(comando As String) As Object
        Dim registro = modSUSQL.glbDataBaseODBC.OpenRecordset(comando)
        Try
            ' An empty result (EOF) or a NULL first field both give Nothing; Finally closes the
            ' recordset even after the Return.
            Return If(registro.EOF OrElse modSUSQL.supIsNull(registro(0)), Nothing, registro(0).Value)
        Finally
            registro.Close()
        End Try
    End Function

    <Fact>
    Public Sub DevedorJaCadastradoComPisETituloEhAtualizadoPelaCda()
        ' Bruno Lima was registered before his CDA, with his PIS (11 digits) and voter title (12 digits); the CDA,
        ' newer, brings his address in a municipality already known.
        If CInt(Valor("SELECT COUNT(*) FROM UnidadeFederacao WHERE sgUf = 'RJ'")) = 0 Then modSUSQL.glbDataBaseODBC.Execute("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('RJ', 'Rio de Janeiro')")
        modSUSQL.glbDataBaseODBC.Execute("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9931, 'Velvaren 99', 'RJ')")
        ' The person's dtUltimaAtualizacao of 2030-01-01 is older than the CDA's 2031-02-01, which
        ' makes the CDA the newer data.
        modSUSQL.glbDataBaseODBC.Execute("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf, nrPis, nrTituloEleitoral, dtUltimaAtualizacao) " &
                                         "VALUES (9931, 'Bruno de Lima', 'Bruno de Lima', 'F', 55566677788, 12345678901, 123456789012, '2030-01-01')")
        Try
            Dim xml = DirectCast(New XmlSerializer(GetType(CertidaoDividaAtivaXML)).Deserialize(New StringReader(CDAe)), CertidaoDividaAtivaXML)
            ' The address goes on the first debtor of the last version, naming the municipality
            ' 9931 inserted above.
            xml.Dados.Last().PartePassiva.First().Endereco = New EnderecoCDAe With {.Logradouro = "Rua A", .Numero = "10", .Bairro = "Centro", .Cep = "20000000", .Municipio = "Velvaren 99", .Uf = "RJ"}
            Dim pessoas = New CertidaoDividaAtivaControlador().ObterOuImportarPessoasCDA(New DTOCertidaoDividaAtiva With {.XML = xml, .DataAtualizacao = New Date(2031, 2, 1)})

            ' The debtor is the registered person, renamed as the CDA has it, with the PIS and title kept.
            Assert.Equal(9931, Assert.Single(pessoas).Codigo)
            Assert.Equal("Bruno Lima", Valor("SELECT nmPessoa FROM Pessoa WHERE cdPessoa = 9931"))
            ' 12345678901 exceeds Int32, so both sides are compared as Double whatever numeric
            ' type the column returns.
            Assert.Equal(12345678901.0, CDbl(Valor("SELECT nrPis FROM Pessoa WHERE cdPessoa = 9931")))
            Assert.Equal(123456789012.0, CDbl(Valor("SELECT nrTituloEleitoral FROM Pessoa WHERE cdPessoa = 9931")))
            Assert.Empty(_host.Mensagens)
        Finally
            ' The address the import may have created is removed before the person and
            ' municipality it refers to.
            modSUSQL.glbDataBaseODBC.Execute("DELETE FROM Endereco WHERE cdPessoa = 9931")
            modSUSQL.glbDataBaseODBC.Execute("DELETE FROM Pessoa WHERE cdPessoa = 9931")
            modSUSQL.glbDataBaseODBC.Execute("DELETE FROM Municipio WHERE cdMunicipio = 9931")
        End Try
    End Sub

    <Fact>
    Public Sub ProximoProcessoVazioRecomecaEmUm()
        ' With no next process number in ParametroSistema, numbering starts at 1 and 2 is stored as the next.
        Dim proximo As Object = Valor("SELECT cdProximoProcesso FROM ParametroSistema")
        modSUSQL.glbDataBaseODBC.Execute("UPDATE ParametroSistema SET cdProximoProcesso = NULL")
        Try
            Assert.Equal(1, New IXRORA.Negocio.ParametrosSistemaLegadoServico().ObterProximoNumeroSequencia())
            Assert.Equal(2, CInt(Valor("SELECT cdProximoProcesso FROM ParametroSistema")))
        Finally
            ' Nothing means the column was NULL, so NULL is written back; any other value goes in
            ' as its text.
            modSUSQL.glbDataBaseODBC.Execute("UPDATE ParametroSistema SET cdProximoProcesso = " & If(proximo Is Nothing, "NULL", CStr(proximo)))
        End Try
    End Sub

    <Fact>
    Public Sub OrgaoEhLidoComOSeuEmail()
        ' As the SAJ filing's check loads the lawsuit's órgão: its e-mail is the dsEmail column, not the instance.
        modSUSQL.glbDataBaseODBC.Execute("DELETE FROM Orgao WHERE cdOrgao = 9931")
        modSUSQL.glbDataBaseODBC.Execute("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia, dsEmail, cdForoSAJ) VALUES (9931, 'Foro Regional', 2, 'foro@tj.example', 100)")
        Try
            Dim orgao = IXRORA.Negocio.OrgaoServico.Carregar(9931)
            Assert.Equal("Foro Regional", orgao.Descricao)
            Assert.Equal(2S, orgao.Instancia)
            Assert.Equal("foro@tj.example", orgao.Email)
            ' No homepage column is inserted, so HomePage is Nothing.
            Assert.Null(orgao.HomePage)
            Assert.Equal(100, orgao.ForoSAJ.Codigo)
        Finally
            modSUSQL.glbDataBaseODBC.Execute("DELETE FROM Orgao WHERE cdOrgao = 9931")
        End Try
    End Sub

    ''' <summary>A one-page PDF of the given size and /Rotate, as the AR's CDA files are read (plain objects).</summary>
    Private Shared Function PdfDeUmaPagina(largura As Integer, altura As Integer, rotacao As Integer) As Byte()
        ' The page content draws one line from 0,0 to 100,100; /Length is its 17 characters.
        Dim conteudo = "0 0 m 100 100 l S"
        ' Every character is ASCII, so the ASCII encoding gives the file byte for byte.
        Return Text.Encoding.ASCII.GetBytes(
            "%PDF-1.4" & vbLf &
            "1 0 obj << /Type /Catalog /Pages 2 0 R >> endobj" & vbLf &
            "2 0 obj << /Type /Pages /Kids [3 0 R] /Count 1 >> endobj" & vbLf &
            "3 0 obj << /Type /Page /Parent 2 0 R /MediaBox [0 0 " & largura & " " & altura & "] /Rotate " & rotacao & " /Resources << >> /Contents 4 0 R >> endobj" & vbLf &
            "4 0 obj << /Length " & conteudo.Length & " >>" & vbLf & "stream" & vbLf & conteudo & vbLf & "endstream" & vbLf & "endobj" & vbLf &
            "trailer << /Root 1 0 R >>" & vbLf & "%%EOF" & vbLf)
    End Function

    <Fact>
    Public Sub CdasSaoImpressasNumUnicoPdf()
        Dim controlador As New CertidaoDividaAtivaControlador()
        Dim xml = DirectCast(New XmlSerializer(GetType(CertidaoDividaAtivaXML)).Deserialize(New StringReader(CDAe)), CertidaoDividaAtivaXML)
        Dim ids As New List(Of Integer)
        ' Both sources use a 595 by 842 MediaBox, and CDA 79's page carries /Rotate 90.
        For Each cda In {New With {.Numero = 78, .Pdf = PdfDeUmaPagina(595, 842, 0)}, New With {.Numero = 79, .Pdf = PdfDeUmaPagina(595, 842, 90)}}
            ids.Add(controlador.AdicionarCDA(New DTOCertidaoDividaAtiva With {.Ano = 2031, .Numero = cda.Numero, .Valor = 10D, .XML = xml,
                                                                             .DataGeracao = New Date(2031, 2, 1), .DataAtualizacao = New Date(2031, 2, 1),
                                                                             .NumeroVersao = 1, .TipoCadastro = 1, .NumeroCadastro = 1, .PDF = cda.Pdf}))
        Next
        Dim destino = Path.Combine(Path.GetTempPath(), "cdas" & Guid.NewGuid().ToString("N") & ".pdf")
        Try
            ' The ids are passed in the order they were added, 78 then 79.
            controlador.Imprimir(ids, destino)
            Assert.Empty(_host.Mensagens)

            ' One page per CDA, each of its source page's size as shown (the turned one lies in landscape), and the
            ' first page of each source named by its file.
            Dim unico As New iTextSharp.text.pdf.PdfReader(destino)
            Assert.Equal(2, unico.NumberOfPages)
            Assert.Equal({595.0F, 842.0F}, {unico.GetPageSizeWithRotation(1).Width, unico.GetPageSizeWithRotation(1).Height})
            ' GetPageSizeWithRotation swaps width and height for a 90-degree /Rotate, so page 2
            ' measures 842 by 595.
            Assert.Equal({842.0F, 595.0F}, {unico.GetPageSizeWithRotation(2).Width, unico.GetPageSizeWithRotation(2).Height})
            ' Code page 28591 is ISO-8859-1, which maps each byte to one character, so the binary
            ' PDF can be searched as text.
            Dim texto = Text.Encoding.GetEncoding(28591).GetString(File.ReadAllBytes(destino))
            ' Each name has the form cda_{year}_{number}.pdf, here cda_2031_78.pdf.
            Assert.Contains("cda_2031_78.pdf) [", texto)
            Assert.Contains("cda_2031_79.pdf) [", texto)
        Finally
            ' The output file is deleted even when an assertion fails.
            File.Delete(destino)
        End Try
    End Sub

End Class
