Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' The Relatórios of 019's main window behind the licence check (TorravoPCSessao), on rows the test saves (codes
''' 9300-9399, TorravoPCApoioConsultas): each report, with filters that take the test's rows, writes its spreadsheet
''' through LannoLia's supXLS* (on the desktop, with the printer set up as README's "Start the programs" says), and the
''' rows are read back.
''' </summary>
Public Class TorravoPCRelatoriosTests
    Implements IDisposable

    Private ReadOnly _host As HostDosTestes

    Public Sub New()
        TorravoPCApoioConsultas.Prepara()
        _host = AbreSessao()
    End Sub

    Private _municipioPadrao As Object
    Private _parametroInserido As Boolean

    Public Sub Dispose() Implements IDisposable.Dispose
        TorravoPCSessao.Fecha()
        TorravoPCApoioConsultas.Limpa()
        If _parametroInserido Then Sql("DELETE FROM ParametroSistema")
        If _municipioPadrao IsNot Nothing Then Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = @p0", _municipioPadrao)
        Sql("DELETE FROM Bairro WHERE cdMunicipio BETWEEN 9300 AND 9399")
        Sql("DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9300 AND 9399")
        Sql("DELETE FROM Vara WHERE cdOrgao BETWEEN 930 AND 939")
        Sql("DELETE FROM Orgao WHERE cdOrgao BETWEEN 930 AND 939")
    End Sub

    ''' <summary>CDA 1993/nr of the debtor, linked to the processo, as the import saves it.</summary>
    Private Shared Sub Cda(nr As Integer, nome As String, processo As Integer)
        Dim xml = $"<CDAe Id=""{nr}""><DataGeracao>1993-03-01T00:00:00</DataGeracao><Ano>1993</Ano><Numero>{nr}</Numero><Situacao>0</Situacao>" &
                  "<Dados><Versao Numero=""1""><DataAtualizacao>1993-03-01T00:00:00</DataAtualizacao><AnoProcesso>0</AnoProcesso><NumeroProcesso>0</NumeroProcesso>" &
                  $"<PartePassiva><Pessoa><Tipo>F</Tipo><CpfCnpj><Cpf>{11122233300L + nr}</Cpf></CpfCnpj><NomeRazaoSocial>{nome}</NomeRazaoSocial>" &
                  "<Endereco><Logradouro>Rua 93</Logradouro><Numero>93</Numero><Bairro>Centro 93</Bairro><Municipio>Cidade 93</Municipio><Uf>SP</Uf></Endereco></Pessoa></PartePassiva>" &
                  "</Versao></Dados></CDAe>"
        Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, XML_CDA, VALOR_TOTAL, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, NR_VERSAO, INTEGRADO, TIPO_CADASTRO, NUMERO_CADASTRO) " &
            "VALUES (1993, @p0, @p1, 100, '1993-03-01', '1993-03-01', 1, 1, 1, 1, @p0)", nr, xml)
        Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) SELECT ID, @p1 FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1993 AND NUMERO = @p0", nr, processo)
    End Sub

    ''' <summary>Presses Imprime and returns the program's messages (where nothing is to be printed, its refusal).</summary>
    Private Function Recusa(tela As Object) As String
        Dim antes As Integer = _host.Mensagens.Count
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Return Msgs(antes)
    End Function

    ''' <summary>
    ''' Prints the report of the screen (its button bar's Imprime) to a file, generated expressly (EPPlus), and returns the
    ''' rows of its spreadsheet, whose file then goes (the next print would ask whether to make it anew).
    ''' </summary>
    Private Function Imprime(tela As Object) As List(Of String())
        Dim antes As Integer = _host.Mensagens.Count
        modSUEXCEL.glbNomeDoArquivo = ""
        ImprimePlanilha(tela, 2, True)
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.True(IO.File.Exists(modSUEXCEL.glbNomeDoArquivo), "no spreadsheet: " & modSUEXCEL.glbNomeDoArquivo)
        Try
            Return Planilha(modSUEXCEL.glbNomeDoArquivo)
        Finally
            IO.File.Delete(modSUEXCEL.glbNomeDoArquivo)
        End Try
    End Function

    ''' <summary>The row of the spreadsheet that holds the text in one of its cells.</summary>
    Private Shared Function Linha(linhas As List(Of String()), texto As String) As String()
        Dim achada = linhas.FirstOrDefault(Function(l) l.Any(Function(t) t.Trim() = texto))
        Assert.True(achada IsNot Nothing, texto & " not in: " & String.Join(" / ", linhas.Select(Function(l) String.Join(";", l))))
        Return achada
    End Function

    ''' <summary>Prints the screen's report on the printer (through Excel), with no message: the one page printed.</summary>
    Private Function PaginaImpressa(tela As Object) As Drawing.Bitmap
        Dim pasta As String = Environment.GetEnvironmentVariable("VB6_PRINT_FOLDER")
        Dim paginas As Integer = IO.Directory.GetFiles(pasta, "*.png").Length
        Dim antes As Integer = _host.Mensagens.Count
        ImprimePlanilha(tela, 1, False)
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Dim arquivos = IO.Directory.GetFiles(pasta, "*.png")
        Assert.Equal(paginas + 1, arquivos.Length)
        Return New Drawing.Bitmap(arquivos.OrderBy(Function(a) IO.File.GetLastWriteTime(a)).Last())
    End Function

    <Fact>
    Public Sub RelacaoDeProcessos()
        Dim tela As Object = AbreTela("mnuRelProcessos", "frmRelacaoProcessos")
        tela.optIntervaloDtProc(1).Value = True
        tela.mskCdProcInicial.Text = "9301"
        tela.mskCdProcFinal.Text = "9302"
        tela.chkObservacao.Value = 1
        Dim linhas = Imprime(tela)
        ' By default the principal defendant of each processo is listed, under its area, kind of action and subject;
        ' asked for, its observation under it.
        Assert.Equal({"9301", "009301-93.1993.8.26.0100", "05/03/1993", "05/03/1993", "P9301", "", "Bruno Réu 93"}, Linha(linhas, "9301"))
        Assert.Equal({"9302", "009302-93.1993.8.26.0100", "10/03/1993", "10/03/1993", "P9302", "", "Bruno Réu 93"}, Linha(linhas, "9302"))
        Linha(linhas, "Assunto........: 9302  -  ISS 93")
        Assert.Contains(linhas, Function(l) l.Any(Function(t) t.EndsWith("Observação do processo 9302")))
        Assert.Equal("2", Linha(linhas, "TOTAL:")(1))

        ' A CPF typed for the pessoa (more than 7 digits) brings the one pessoa that has it.
        Dim antes As Integer = _host.Mensagens.Count
        Digita(tela, tela.mskCdPessoa, "11122242602", tela.mskCdProcInicial)
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.Equal("9302|Bruno Réu 93", CStr(tela.mskCdPessoa.Text) & "|" & CStr(tela.lblNmPessoa.Caption))
    End Sub

    ''' <summary>A user clicks into Relação de Processos' first code, types it and presses Tab: the second code takes the next
    ''' (each code as the field keeps it once left).</summary>
    <Fact>
    Public Sub RelacaoDeProcessosDigitada()
        Dim tela As Object = AbreTela("mnuRelProcessos", "frmRelacaoProcessos")
        Dim inicial As Control = tela.mskCdProcInicial.TextBox
        TorravoPCSessao.XDoTool("windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64())
        TorravoPCSessao.Clica(tela.optIntervaloDtProc(1), New Drawing.Point(6, 8))
        TorravoPCSessao.Clica(inicial, New Drawing.Point(inicial.Width \ 2, inicial.Height \ 2))
        TorravoPCSessao.XDoTool("type --delay 30 9301")
        TorravoPCSessao.XDoTool("key Tab")
        TorravoPCSessao.XDoTool("type --delay 30 9302")
        TorravoPCSessao.XDoTool("key Tab")
        Assert.Equal("9301|9302", tela.mskCdProcInicial.Text & "|" & tela.mskCdProcFinal.Text)
    End Sub

    ''' <summary>
    ''' Relação de Processos in PDF (the settings' fourth output, through Excel): a PDF of the report's page, with its texts,
    ''' that opens in the machine's viewer (the test closes it), also after a first Imprime whose settings were cancelled.
    ''' </summary>
    <Fact>
    Public Sub RelacaoDeProcessosEmPdf()
        Dim tela As Object = AbreTela("mnuRelProcessos", "frmRelacaoProcessos")
        tela.optIntervaloDtProc(1).Value = True
        tela.mskCdProcInicial.Text = "9301"
        tela.mskCdProcFinal.Text = "9302"
        Dim antes As Integer = _host.Mensagens.Count
        TorravoPCMenuTests.QuandoAbrir("frmConfiguracoesRelatorioXLS", Sub(d) ClicaX(CObj(d).cmdCancela))
        Assert.Equal("", Recusa(tela))
        modSUEXCEL.glbNomeDoArquivo = ""
        ImprimePlanilha(tela, 3, False)
        Try
            Assert.True(Msgs(antes) = "", Msgs(antes))
            Assert.True(TorravoPCSessao.FechaVisor(IO.Path.GetFileName(modSUEXCEL.glbNomeDoArquivo)), "the PDF did not open")
            Using pdf = UglyToad.PdfPig.PdfDocument.Open(modSUEXCEL.glbNomeDoArquivo)
                Assert.Equal(1, pdf.NumberOfPages)
                Dim texto As String = pdf.GetPage(1).Text
                For Each esperado In {"Relação de Processos", "009301-93.1993.8.26.0100", "009302-93.1993.8.26.0100", "Bruno Réu 93", "Assunto........: 9302  -  ISS 93"}
                    Assert.True(texto.Contains(esperado), esperado & " not in: " & texto)
                Next
            End Using
        Finally
            IO.File.Delete(modSUEXCEL.glbNomeDoArquivo)
        End Try
    End Sub

    ''' <summary>
    ''' Relação de Processos no vídeo through Excel (without the express generation): the preview's page shows the dates
    ''' that the report writes with its format DD/MM/YYYY (the test reads the texts drawn on the page and closes it).
    ''' </summary>
    <Fact>
    Public Sub RelacaoDeProcessosNoVideo()
        Dim tela As Object = AbreTela("mnuRelProcessos", "frmRelacaoProcessos")
        tela.optIntervaloDtProc(1).Value = True
        tela.mskCdProcInicial.Text = "9301"
        tela.mskCdProcFinal.Text = "9302"
        Dim textos As New List(Of String)
        Dim relogio As New Timer With {.Interval = 200}
        AddHandler relogio.Tick, Sub()
                                     Dim janela As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "Visualizacao" AndAlso f.Visible)
                                     If janela Is Nothing Then Return
                                     relogio.Stop()
                                     For Each t In CType(janela.Controls.OfType(Of PictureBox)().First().Image.Tag, IEnumerable)
                                         textos.Add(CStr(t.Texto))
                                     Next
                                     ClicaX(janela.Controls.OfType(Of FlowLayoutPanel)().First().Controls.OfType(Of Button)().First(Function(b) b.Text = "&Fechar"))
                                 End Sub
        relogio.Start()
        Try
            ImprimePlanilha(tela, 0, False)
        Finally
            relogio.Dispose()
            IO.File.Delete(modSUEXCEL.glbNomeDoArquivo)
        End Try
        ' 9301's and 9302's inclusion and distribution.
        Assert.Equal({"05/03/1993", "05/03/1993", "10/03/1993", "10/03/1993"}, textos.Where(Function(t) t.Contains("/03/")))
    End Sub

    <Fact>
    Public Sub CustasPorProcesso()
        Dim tela As Object = AbreTela("mnuRelCustasProcesso", "frmRelCustasProcesso")
        ' A start code above the end code is refused, and nothing is written.
        Dim antes As Integer = _host.Mensagens.Count
        tela.mskcdProcessoInicial.Text = "9302"
        tela.mskcdProcessoFinal.Text = "9301"
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Processo inicial não pode ser maior que processo final!", Msgs(antes))
        ' Processos 9301 to 9302: each with its principal defendant, its cause value and the total of its custas.
        tela.mskcdProcessoInicial.Text = "9301"
        tela.mskcdProcessoFinal.Text = "9302"
        Dim linhas = Imprime(tela)
        Assert.Equal({"9301", "009301-93.1993.8.26.0100", "05/03/1993", "05/03/1993", "", "Bruno Réu 93", "1.000,00", "11,00"}, Linha(linhas, "9301").Select(Function(t) t.Trim()))
        Assert.Equal({"9302", "009302-93.1993.8.26.0100", "10/03/1993", "10/03/1993", "", "Bruno Réu 93", "2.000,00", "12,00"}, Linha(linhas, "9302").Select(Function(t) t.Trim()))
        Assert.Equal("23,00", Linha(linhas, "Total")(7).Trim())
        ' Custas between 100 and 200: none; the program says so.
        antes = _host.Mensagens.Count
        tela.mskVlCustasIni.Text = "100"
        tela.mskvlCustasFin.Text = "200"
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Não há Custas cadastradas com os filtros selecionados!", Msgs(antes))
    End Sub

    ''' <summary>
    ''' Custas por Processo on the printer, through Excel (the stand-in): the report sets no page margins, and the page is
    ''' printed within Excel's own, its ink away from the paper's edges.
    ''' </summary>
    <Fact>
    Public Sub CustasPorProcessoNaImpressora()
        Dim tela As Object = AbreTela("mnuRelCustasProcesso", "frmRelCustasProcesso")
        tela.mskcdProcessoInicial.Text = "9301"
        tela.mskcdProcessoFinal.Text = "9302"
        Using pagina As Drawing.Bitmap = PaginaImpressa(tela)
            Dim tinta = (From y In Enumerable.Range(0, pagina.Height) From x In Enumerable.Range(0, pagina.Width) Where pagina.GetPixel(x, y).GetBrightness() < 0.75 Select New Drawing.Point(x, y)).ToList()
            ' Excel's margins (0,7" each side, 0,75" top and bottom, the header and footer at 0,3") at the page's 100 dpi.
            Assert.True(tinta.Min(Function(p) p.X) >= 70 AndAlso tinta.Max(Function(p) p.X) < pagina.Width - 70 AndAlso tinta.Min(Function(p) p.Y) >= 30,
                        tinta.Min(Function(p) p.X) & " " & tinta.Max(Function(p) p.X) & " " & tinta.Min(Function(p) p.Y))
        End Using
    End Sub

    ''' <summary>
    ''' Custas por Processo of 63 processos on the printer, through Excel (the stand-in): the report breaks its pages every
    ''' 50 rows, and its rows, as high as their fonts, fill two printed pages (none spills onto a page of its own); so do
    ''' the 60 custas of one processo in the Analítico, whose rows merge G:H.
    ''' </summary>
    <Fact>
    Public Sub CustasPorProcessoNaImpressoraQuebraAs50Linhas()
        For cd = 9310 To 9370
            Sql("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, vlCausa) VALUES (@p0, @p1, 'A', 100)", cd, New Date(1993, 3, 5))
            Sql("INSERT INTO Custas (cdProcesso, nrSequencia, vlDasCustas, cdTipoCustas, dtTipoCustas) VALUES (@p0, 1, 10, 9301, @p1)", cd, New Date(1993, 3, 26))
        Next
        For sequencia = 2 To 60
            Sql("INSERT INTO Custas (cdProcesso, nrSequencia, vlDasCustas, cdTipoCustas, dtTipoCustas) VALUES (9370, @p0, 17, 9301, @p1)", sequencia, New Date(1993, 3, 26))
        Next
        Dim tela As Object = AbreTela("mnuRelCustasProcesso", "frmRelCustasProcesso")
        tela.mskcdProcessoInicial.Text = "9301"
        tela.mskcdProcessoFinal.Text = "9369"
        Dim pasta As String = Environment.GetEnvironmentVariable("VB6_PRINT_FOLDER"), paginas As Integer = IO.Directory.GetFiles(pasta, "*.png").Length
        ImprimePlanilha(tela, 1, False)
        Assert.Equal(paginas + 2, IO.Directory.GetFiles(pasta, "*.png").Length)
        ' The spreadsheet goes (the next print would ask whether to make it anew); then processo 9370 in the Analítico.
        IO.File.Delete(modSUEXCEL.glbNomeDoArquivo)
        TorravoPCSessao.Clica(tela.optTipoRelatorio(0), New Drawing.Point(6, 8))
        tela.mskcdProcessoInicial.Text = "9370"
        tela.mskcdProcessoFinal.Text = "9370"
        ImprimePlanilha(tela, 1, False)
        Assert.Equal(paginas + 4, IO.Directory.GetFiles(pasta, "*.png").Length)
    End Sub

    <Fact>
    Public Sub ProcessosPorAdvogado()
        Dim tela As Object = AbreTela("mnuRelProcAdvogado", "frmRelProcessosAdvogado")
        tela.optIntervaloDtProc(1).Value = True
        ' A start code without an end code is refused.
        Dim antes As Integer = _host.Mensagens.Count
        tela.mskcdProcessoInicial.Text = "9301"
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Informe o Processo Final!", Msgs(antes))
        ' Processos 9301 to 9302 of the prosecutor's lawyer (Advogado do Cliente): both, under the lawyer's name.
        tela.mskcdProcessoFinal.Text = "9302"
        Dim linhas = Imprime(tela)
        Assert.Equal("Carla Procuradora 93", Linha(linhas, "Advogado:")(1))
        Assert.Equal("009301-93.1993.8.26.0100", Linha(linhas, "9301")(1))
        Assert.Equal("009302-93.1993.8.26.0100", Linha(linhas, "9302")(1))
        ' Processos 9304 to 9305: the lawyer has none; the program says so.
        antes = _host.Mensagens.Count
        tela.optIntervaloDtProc(1).Value = True
        TorravoPCSessao.Espera(Function() False, 0)
        tela.mskcdProcessoInicial.Text = "9304"
        tela.mskcdProcessoFinal.Text = "9305"
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Não há processos com os filtros selecionados!", Msgs(antes))
        ' Processos sent in March 1993 (by the date of their Envio): 9301 alone.
        Sql("INSERT INTO Envio (cdEnvio, cdInicialProcesso, cdFinalProcesso, dtEnvio, qtDividaAvulsa, qtCertidoes, qtProcessos, qtExecutados, inDocumentosEmitidos) VALUES (9301, 9301, 9301, @p0, 0, 0, 1, 1, 'N')", New Date(1993, 3, 20))
        Sql("UPDATE Processo SET cdEnvio = 9301 WHERE cdProcesso = 9301")
        TorravoPCSessao.Clica(tela.optIntervaloDtProc(0), New Drawing.Point(6, 8))
        Assert.True(TorravoPCSessao.Espera(Function() CBool(tela.fraData.Visible), 5))
        TorravoPCSessao.Clica(tela.optIntervalo(2), New Drawing.Point(6, 8))
        Assert.True(TorravoPCSessao.Espera(Function() CBool(tela.optIntervalo(2).Value), 5))
        tela.mskDtInclusaoInicial.Text = PERIODO_INICIO
        tela.mskDtInclusaoFinal.Text = PERIODO_FIM
        linhas = Imprime(tela)
        Linha(linhas, "9301")
        Assert.DoesNotContain(linhas, Function(l) l.Any(Function(t) t.Trim() = "9302"))
    End Sub

    <Fact>
    Public Sub RelacaoDeCertidoes()
        ' Certidões 1993/9301 (of Ana, in processo 9301) and 1993/9302 (of Bruno, in no processo), a debt of two tributes each.
        For Each c In {New With {.Nr = 9301, .Pessoa = 9301, .Processo = CObj(9301)}, New With {.Nr = 9302, .Pessoa = 9302, .Processo = CObj(Nothing)}}
            Sql("INSERT INTO Certidao (dtAnoCertidao, nrCertidao, cdPessoa, dtEmissao, inOrigemDados, cdProcesso) VALUES (1993, @p0, @p1, @p2, 'M', @p3)", c.Nr, c.Pessoa, New Date(1993, 3, 2), c.Processo)
            Sql("INSERT INTO DebitoCertidao (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela, dtLancamento) VALUES (1993, @p0, 1, @p0, 1992, 1, 0, 1, @p1)", c.Nr, New Date(1992, 1, 1))
            For Each t In {1, 2}
                Sql("INSERT INTO TributoDebito (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela, cdTributo, vlTributo, vlTributoOriginal, vlJuro, vlCorrecao, vlMulta) " &
                    "VALUES (1993, @p0, 1, @p0, 1992, 1, 0, 1, @p1, @p2, @p3, 1, 2, 3)", c.Nr, t, (c.Nr - 9200) * t + 6, (c.Nr - 9200) * t)
            Next
        Next
        Dim tela As Object = AbreTela("mnuRelCerAjuizadas", "frmRelacaoCertidoes")
        tela.mskAnoCertidao.Text = "1993"
        tela.mskNrCertidaoInicial.Text = "9301"
        tela.mskNrCertidaoFinal.Text = "9302"
        ' Each certidão on one line: its processo, holder and the sums of its tributes.
        Dim linhas = Imprime(tela)
        Assert.Equal({"1993", "9301", "02/03/1993", "9301", "Ana Autora 93", "", "", "", "303,00", "2,00", "6,00", "4,00", "315,00"}, Linha(linhas, "9301").Select(Function(t) t.Trim()))
        Assert.Equal({"1993", "9302", "02/03/1993", "", "Bruno Réu 93", "", "", "", "306,00", "2,00", "6,00", "4,00", "318,00"}, Linha(linhas, "9302").Select(Function(t) t.Trim()))
        ' Those without processo: only 9302; of 9301 alone, none, and the program says so.
        tela.cmbCertidoes.ListIndex = 3
        linhas = Imprime(tela)
        Assert.DoesNotContain(linhas, Function(l) l.Contains("9301"))
        Linha(linhas, "9302")
        Dim antes As Integer = _host.Mensagens.Count
        tela.mskNrCertidaoFinal.Text = "9301"
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Não há Certidões cadastradas com os filtros selecionados!", Msgs(antes))
    End Sub

    <Fact>
    Public Sub AndamentosProcessuais()
        Dim tela As Object = AbreTela("mnuRelAndamProcessuais", "frmRelAndamentosProcessuais")
        ' Listing the last andamentos needs how many.
        Dim antes As Integer = _host.Mensagens.Count
        tela.mskcdVara.Text = "9301"
        tela.mskListarUltimosAndamentos.Text = ""
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("É obrigatório informar ao menos uma seqüência de andamento.", Msgs(antes))
        ' Processos of vara 9301 with andamentos: 9301 to 9303, each with its defendant and its andamento under it.
        tela.mskListarUltimosAndamentos.Text = "999"
        Dim linhas = Imprime(tela)
        Assert.Equal({"9.301", "009301-93.1993.8.26.0100", "", "Bruno Réu 93", "05/03/1993", "05/03/1993", "25/03/1993"}, Linha(linhas, "9.301").Take(7).Select(Function(t) t.Trim()))
        Assert.Equal("Bruno Réu 93", Linha(linhas, "9.303")(3))
        Assert.Equal(3, linhas.Where(Function(l) l.Contains("Citação 93")).Count())
        Assert.Equal({"", "1", "", "Citação 93", "25/03/1993", "25/03/1993", "", "15"}, linhas.First(Function(l) l.Contains("Citação 93")).Take(8).Select(Function(t) t.Trim()))
        ' Without andamento for more than 30 days: 9301, with one of today, is not among them.
        Sql("INSERT INTO Andamento (cdProcesso, nrSequencia, cdFase, dtInicioFase, dtTerminoFase, qtPrazoFase) VALUES (9301, 2, 9301, @p0, @p0, 15)", Today)
        tela.mskSelecionarUltimosAndamentos.Text = "30"
        linhas = Imprime(tela)
        Assert.DoesNotContain(linhas, Function(l) l.Any(Function(t) t.Trim() = "9.301"))
        Linha(linhas, "9.302")
        Linha(linhas, "9.303")
        ' Processos of vara 9301 without andamentos (9304 has no parties): none; the program says so.
        antes = _host.Mensagens.Count
        tela.mskcdVara.Text = "9301"
        tela.optSelecionar(1).Value = True
        tela.chkListarUltimos.Value = 0
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Não existem Andamentos Processuais para os filtros relacionados!", Msgs(antes))
    End Sub

    <Fact>
    Public Sub RelacaoDePessoas()
        Dim tela As Object = AbreTela("mnuRelPessoas", "frmRelPessoas")
        ' A start code above the end code is refused.
        Dim antes As Integer = _host.Mensagens.Count
        tela.mskcdPessoaInicial.Text = "9303"
        tela.mskCdPessoaFinal.Text = "9301"
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Pessoa inicial não pode ser maior que Pessoa final!", Msgs(antes))
        ' Pessoas 9301 to 9303 by name, with their CPF; of them only Carla is a lawyer.
        tela.mskcdPessoaInicial.Text = "9301"
        tela.mskCdPessoaFinal.Text = "9303"
        Dim linhas = Imprime(tela)
        Dim nomes = linhas.Where(Function(l) l.Length > 1 AndAlso l(1).EndsWith(" 93")).Select(Function(l) l(1)).ToList()
        Assert.Equal({"Ana Autora 93", "Bruno Réu 93", "Carla Procuradora 93"}, nomes)
        Assert.Equal("111.222.426-01", Linha(linhas, "Ana Autora 93")(3))
        tela.optPessoas(1).Value = True
        linhas = Imprime(tela)
        Assert.Equal({"Carla Procuradora 93"}, linhas.Where(Function(l) l.Length > 1 AndAlso l(1).EndsWith(" 93")).Select(Function(l) l(1)))
        ' Pessoas 9305 to 9306: none; the program says so.
        antes = _host.Mensagens.Count
        tela.mskcdPessoaInicial.Text = "9305"
        tela.mskCdPessoaFinal.Text = "9306"
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Não há Pessoas cadastradas com os filtros selecionados!", Msgs(antes))
    End Sub

    ''' <summary>
    ''' Relação de Pessoas on the printer, which always goes through Excel (the stand-in): the workbook Excel saved holds
    ''' the rows, and the page is printed, its title and rows in black on no fill (no black bar as wide as a column).
    ''' </summary>
    <Fact>
    Public Sub RelacaoDePessoasNaImpressora()
        Dim tela As Object = AbreTela("mnuRelPessoas", "frmRelPessoas")
        tela.mskcdPessoaInicial.Text = "9301"
        tela.mskCdPessoaFinal.Text = "9303"
        Dim maiorTraco As Integer = 0
        Using pagina As Drawing.Bitmap = PaginaImpressa(tela)
            Assert.Equal("111.222.426-03", Linha(Planilha(modSUEXCEL.glbNomeDoArquivo), "Carla Procuradora 93")(3))
            For y As Integer = 0 To pagina.Height - 1
                Dim traco As Integer = 0
                For x As Integer = 0 To pagina.Width - 1
                    traco = If(pagina.GetPixel(x, y).GetBrightness() < 0.2, traco + 1, 0)
                    maiorTraco = Math.Max(maiorTraco, traco)
                Next
            Next
        End Using
        Assert.True(maiorTraco < 100, "a black bar on the page: " & maiorTraco & " px")
    End Sub

    ''' <summary>A user whose spreadsheet program is LibreOffice (not on this machine) is told so, without the express generation.</summary>
    <Fact>
    Public Sub RelacaoDePessoasSemLibreOffice()
        Dim planilhaAntes As Object = Sql("SELECT inPlanilha FROM Usuario WHERE cdUsuario = 1")
        Sql("UPDATE Usuario SET inPlanilha = 2 WHERE cdUsuario = 1")
        Try
            Dim tela As Object = AbreTela("mnuRelPessoas", "frmRelPessoas")
            tela.mskcdPessoaInicial.Text = "9301"
            tela.mskCdPessoaFinal.Text = "9303"
            Dim antes As Integer = _host.Mensagens.Count
            ImprimePlanilha(tela, 2, False)
            Assert.Equal("Erro ao acessar o LibreOffice. O produto pode não estar instalado ou a instalação pode estar corrompida.", Msgs(antes))
        Finally
            Sql("UPDATE Usuario SET inPlanilha = @p0 WHERE cdUsuario = 1", If(planilhaAntes, DBNull.Value))
        End Try
    End Sub

    <Fact>
    Public Sub TabelasGerais()
        Dim tela As Object = AbreTela("mnuRelTabGerais", "frmRelTabelasGerais")
        ' Without a table chosen, nothing is printed.
        Dim antes As Integer = _host.Mensagens.Count
        tela.cboTabelasGerais.ListIndex = -1
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Tabela para impressão não informada!", Msgs(antes))
        ' The table of areas lists each area with its code, the test's among them.
        tela.cboTabelasGerais.ListIndex = 0
        Dim linhas = Imprime(tela)
        Assert.Equal({"9301", "Tributária 93"}, Linha(linhas, "Tributária 93").Take(2).Select(Function(t) t.Trim()))
        Assert.Equal({"9302", "Cível 93"}, Linha(linhas, "Cível 93").Take(2).Select(Function(t) t.Trim()))
    End Sub

    <Fact>
    Public Sub TabelasDeLocalizacao()
        ' Bairros 9301 and 9302 of município 9301; município 9302 has none.
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9301, 'Cidade 93', 'SP'), (9302, 'Vila 93', 'SP')")
        Sql("INSERT INTO Bairro (cdMunicipio, cdBairro, nmBairro) VALUES (9301, 9302, 'Alto 93'), (9301, 9301, 'Centro 93')")
        Dim tela As Object = AbreTela("mnuRelTabLocalizacao", "frmRelTabelasLocalizacao")
        ' The bairros of município 9301, by name, under the heading of their município.
        tela.cboTabelasLocalizacao.ListIndex = 0
        tela.mskcdMunicipio.Text = "9301"
        tela.optClassificacao(0).Value = True
        Dim linhas = Imprime(tela)
        Dim i As Integer = linhas.IndexOf(Linha(linhas, "Município: 9301  -  Cidade 93"))
        Assert.Equal({"9302", "Alto 93"}, linhas(i + 2).Take(2).Select(Function(t) t.Trim()))
        Assert.Equal({"9301", "Centro 93"}, linhas(i + 3).Take(2).Select(Function(t) t.Trim()))
        ' Of município 9302, none; the program says so.
        tela.cboTabelasLocalizacao.ListIndex = 0
        tela.mskcdMunicipio.Text = "9302"
        Assert.Equal("A tabela Bairro está vazia ou não existem Bairros com o Município selecionado!", Recusa(tela))
    End Sub

    <Fact>
    Public Sub ProcessosEnviadosAoTJ()
        ' Envio 9301 took processos 9301 and 9302 (Vara 93 of Foro 93, code 930), each with its CDA; the
        ' customisation names the default município.
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9301, 'Cidade 93', 'SP')")
        _parametroInserido = CInt(Sql("SELECT COUNT(*) FROM ParametroSistema")) = 0
        If _parametroInserido Then Sql("INSERT INTO ParametroSistema (cdMunicipioPadrao) VALUES (9301)") Else _municipioPadrao = If(Sql("SELECT cdMunicipioPadrao FROM ParametroSistema"), DBNull.Value)
        Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = 9301")
        Sql("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia) VALUES (930, 'Foro 93', 1)")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara) VALUES (930, 9301, 'Vara 93')")
        Sql("INSERT INTO Envio (cdEnvio, cdInicialProcesso, cdFinalProcesso, dtEnvio, qtDividaAvulsa, qtCertidoes, qtProcessos, qtExecutados, inDocumentosEmitidos) " &
            "VALUES (9301, 9301, 9302, @p0, 0, 2, 2, 2, 'N')", New Date(1993, 3, 30))
        For Each c In {New With {.Nr = 9301, .Nome = "Ana Autora 93"}, New With {.Nr = 9302, .Nome = "Bruno Réu 93"}}
            Sql("UPDATE Processo SET cdOrgao = 930, cdEnvio = 9301, inRejeitadoTJ = 'N', nrDistribuicao = @p1 WHERE cdProcesso = @p0", c.Nr, "1993010000" & c.Nr)
            Cda(c.Nr, c.Nome, c.Nr)
        Next
        Dim tela As Object = AbreTela("mnuRelProcEnviadosTJ", "frmRelacaoProcessoEnviadoTJ")
        ' An envio nobody made is refused.
        Dim antes As Integer = _host.Mensagens.Count
        Digita(tela, tela.mskcdEnvio, "9399", tela.chkObservacao)
        Assert.Equal("Envio não cadastrado!", Msgs(antes))
        ' Envio 9301: its vara to choose, then one line a processo with its debtor, address, CDA and cause value.
        Digita(tela, tela.mskcdEnvio, "9301", tela.chkObservacao)
        Assert.Equal({"9301", "9302", "2"}, {CStr(tela.lblProcInicial.Caption), CStr(tela.lblProcFinal.Caption), CStr(tela.lblQuantProcessos.Caption)})
        Assert.Equal("Vara 93 - Foro 93", CStr(tela.cmbVara.Text))
        tela.chkObservacao.Value = 1
        Dim linhas = Imprime(tela)
        Linha(linhas, "RELAÇÃO DE PROCESSOS DE EXECUÇÃO FISCAL ENVIADOS A(O) Vara 93 DA(O) Foro 93")
        Dim l = Linha(linhas, "Processo: 9301")
        Assert.Equal({"111.222.426-01", "Ana Autora 93" & vbLf & "Rua 93 - 93" & vbLf & "Centro 93 - Cidade 93 - SP", "9301/1993", "1.000,00"}, {l(2), l(4), l(7), l(9).Trim()})
        Dim m = Linha(linhas, "Processo: 9302")
        Assert.Equal({"Bruno Réu 93", "9302/1993", "2.000,00"}, {m(4).Split(vbLf(0))(0), m(7), m(9).Trim()})
        Assert.Equal("1993.010.000930-1", l(0))
    End Sub

    <Fact>
    Public Sub ProntuarioDoProcesso()
        Cda(9301, "Bruno Réu 93", 9301)
        Dim tela As Object = AbreTela("mnuRelProntuarioProcesso", "frmRelProntuarioProcesso")
        ' A start code without an end code is refused.
        tela.mskcdProcessoInicial.Text = "9301"
        Assert.Equal("Informe o código do processo final!", Recusa(tela))
        ' Processos 9301 to 9302, all sections: each with its data, parties, CDAs (9301's one, 9302 none), custas and andamentos.
        tela.mskcdProcessoFinal.Text = "9302"
        Dim linhas = Imprime(tela)
        Assert.Equal({"9301", "9302"}, linhas.Where(Function(l) l(0) = "Código: ").Select(Function(l) l(3)))
        Assert.Equal({"009301-93.1993.8.26.0100", "009302-93.1993.8.26.0100"}, linhas.Where(Function(l) l(9) = "Número da Distribuição: ").Select(Function(l) l(10)))
        Assert.Equal(2, linhas.Where(Function(l) l(0) = "Bruno Réu 93" AndAlso l(4) = "Réu" AndAlso l(8) = "111.222.426-02").Count())
        Assert.Equal({"1993", "9301", "01/03/1993", "", "Bruno Réu 93"}, linhas.First(Function(l) l(0) = "1993").Take(5))
        Assert.Single(linhas, Function(l) l(0) = "Não existem certidões para este processo!")
        Assert.Equal({"R$ 11,00", "R$ 12,00"}, linhas.Where(Function(l) l(0) = "Diligência 93").Select(Function(l) l(4)))
        Assert.Equal(2, linhas.Where(Function(l) l(0).EndsWith("9301 - Citação 93") AndAlso l(6) = "25/03/1993").Count())
        ' Processo 9304 has no parties: nothing to print; the program says so.
        tela.mskcdProcessoInicial.Text = "9304"
        tela.mskcdProcessoFinal.Text = "9304"
        Assert.Equal("Não há informações com os filtros selecionados!", Recusa(tela))
    End Sub

    ''' <summary>
    ''' Prontuário do Processo of processo 9301 with a second andamento on the printer, through Excel (the stand-in): its
    ''' 56 rows, with no page break, fit the page at the sheet's scale of 80 and print as one page (page 1 prints the
    ''' title rows as its own, with no room kept for them again).
    ''' </summary>
    <Fact>
    Public Sub ProntuarioDoProcessoNaImpressora()
        Sql("INSERT INTO Andamento (cdProcesso, nrSequencia, cdFase, dtInicioFase, dtTerminoFase, qtPrazoFase) VALUES (9301, 2, 9301, @p0, @p0, 15)", New Date(1993, 3, 29))
        Dim tela As Object = AbreTela("mnuRelProntuarioProcesso", "frmRelProntuarioProcesso")
        tela.mskcdProcessoInicial.Text = "9301"
        tela.mskcdProcessoFinal.Text = "9301"
        PaginaImpressa(tela).Dispose()
    End Sub

    <Fact>
    Public Sub ProntuarioDaPessoa()
        Dim tela As Object = AbreTela("mnuRelProntuarioPessoas", "frmRelProntuarioPessoa")
        ' A start code without an end code is refused.
        tela.mskcdPessoaInicial.Text = "9301"
        Assert.Equal("Informe o código da pessoa final!", Recusa(tela))
        ' Pessoas 9301 to 9302 of all kinds: each with its processos.
        tela.mskcdPessoaFinal.Text = "9302"
        Assert.Equal("Nenhum Tipo de Pessoa foi selecionado!", Recusa(tela))
        tela.mskcdPessoaInicial.Text = "9301"
        tela.mskcdPessoaFinal.Text = "9302"
        tela.chTodos.Value = 1
        Dim linhas = Imprime(tela)
        Assert.Equal({"9301 - Ana Autora 93", "9302 - Bruno Réu 93"}, linhas.Where(Function(l) l(0) = "Nome: ").Select(Function(l) l(1)))
        Assert.Equal({"9301", "9302", "9303", "9301", "9302", "9303"}, linhas.Where(Function(l) l(0) = "Código do Processo: ").Select(Function(l) l(1)))
        Assert.Equal({"Autor", "Autor", "Autor", "Réu", "Réu", "Réu"}, linhas.Where(Function(l) l(6) = "Tipo de Pessoa: ").Select(Function(l) l(7)))
        Assert.Equal({"R$ 1.000,00", "R$ 2.000,00", "R$ 4.000,00"}, linhas.Where(Function(l) l(6) = "Valor da Causa: ").Select(Function(l) l(7)).Take(3))
        ' Pessoas 9304 to 9305: none; the program says so.
        tela.mskcdPessoaInicial.Text = "9304"
        tela.mskcdPessoaFinal.Text = "9305"
        tela.chTodos.Value = 1
        Assert.Equal("Não há informações com os filtros selecionados!", Recusa(tela))
    End Sub

    <Fact>
    Public Sub RelacaoDePrecatorios()
        ' The second database, PPA (PCCETIL.INI [BASEPPA] beside the program), with two precatórios of 1993 and one of 1994.
        Dim porta As String = If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        Dim ppa = Sub(comando As String, banco As String)
                      Using c As New SqlClient.SqlConnection("Server=127.0.0.1," & porta & ";Database=" & banco & ";User ID=sa;Password=x;Pooling=false")
                          c.Open()
                          Call New SqlClient.SqlCommand(comando, c).ExecuteNonQuery()
                      End Using
                  End Sub
        Dim ini As String = IO.Path.Combine(Application.StartupPath, "PCCETIL.INI")
        Dim iniAntes As String = If(IO.File.Exists(ini), IO.File.ReadAllText(ini), Nothing)
        Dim pdf As String = String.Format("{0}Impressoes\relacaoprecatorios_1993.pdf", AppDomain.CurrentDomain.BaseDirectory).Replace("\", "/")
        Dim inicio As Date = Now.AddSeconds(-1)
        Try : ppa("DROP DATABASE PPA", "master") : Catch ex As SqlClient.SqlException : End Try
        ppa("CREATE DATABASE PPA", "master")
        Try
            ppa("CREATE TABLE Precatorio (nrPrecatorio INT, nrAnoOrcamento SMALLINT, nmCredor VARCHAR(60), dsNatureza VARCHAR(30), vlPrecatorio MONEY)", "PPA")
            ppa("INSERT INTO Precatorio VALUES (9302, 1993, 'Bruno Réu 93', 'Alimentar', 2500.5), (9301, 1993, 'Ana Autora 93', 'Comum', 1000), (9303, 1994, 'Carla 94', 'Comum', 10)", "PPA")
            Dim tela As Object = AbreTela("mnuRelPrecatorios", "frmRelPrecatorios")
            tela.mskAno.Text = "1993"
            ' Without the section the program refuses.
            Assert.Equal("Os dados de conexão da base de dados PPA estão incompletos.", Recusa(tela))
            ' The precatórios of 1993, by number, in the report's PDF, which opens in the machine's viewer (the test closes it).
            IO.File.WriteAllText(ini, iniAntes & vbLf & "[BASEPPA]" & vbLf & "DRIVER=SQL Server" & vbLf & "SERVER=127.0.0.1," & porta & vbLf & "DATABASE=PPA" & vbLf &
                                  "UID=sa" & vbLf & "PWD=" & modSUCRYPTO.supCriptografaXOR("x", "sa") & vbLf)
            IO.File.Delete(pdf)
            Assert.Equal("", Recusa(tela))
            Assert.True(TorravoPCSessao.FechaVisor("relacaoprecatorios_1993"), "the PDF did not open")
            Dim textos = IO.File.ReadAllLines(pdf, Text.Encoding.GetEncoding(28591)).Where(Function(l) l.EndsWith(") Tj ET")).
                Select(Function(l) l.Substring(l.IndexOf("("c) + 1, l.LastIndexOf(") Tj") - l.IndexOf("("c) - 1)).ToList()
            Assert.Contains("Exercício 1993", textos)
            Assert.Equal({"9301", "Ana Autora 93", "Comum", "1000,0000", "9302", "Bruno Réu 93", "Alimentar", "2500,5000"},
                         textos.SkipWhile(Function(t) t <> "9301").Take(8))
            Assert.DoesNotContain("Carla 94", textos)
        Finally
            If iniAntes Is Nothing Then IO.File.Delete(ini) Else IO.File.WriteAllText(ini, iniAntes)
            SqlClient.SqlConnection.ClearAllPools()
            ppa("DROP DATABASE PPA", "master")
            For Each arquivo In IO.Directory.GetFiles(IO.Path.GetDirectoryName(pdf)).Concat(IO.Directory.GetFiles(Environment.CurrentDirectory, "stimulsoft*"))
                If IO.File.GetLastWriteTime(arquivo) >= inicio AndAlso (arquivo.Contains("precatorios") OrElse arquivo.ToLower().Contains("stimulsoft")) Then IO.File.Delete(arquivo)
            Next
        End Try
    End Sub

End Class
