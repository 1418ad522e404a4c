Imports System.IO
Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' Events joined to their handlers, behind the licence check (TorravoPCSessao), on rows of codes 9500-9699:
''' frmConsultaBancoDados (026) printing a query's result through its button bar's Imprime, frmImportaCertidoes' Grava
''' importing a certidões file (and refusing one of another layout version), and frmConsultaProcessos refusing a start
''' code above the end code on leaving either field.
''' </summary>
Public Class TorravoPCEventosTests
    Implements IDisposable

    Private ReadOnly _host As TorravoPCApoioConsultas.HostDosTestes
    Private ReadOnly _consultaBancoDados As Object
    Private _municipioAntes As Object
    Private _semParametros As Boolean

    Public Sub New()
        Limpa()
        _host = TorravoPCApoioConsultas.AbreSessao()
        _consultaBancoDados = modTALMERIA.supRetornaPropriedade("ConsultaBancoDados", False)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modTALMERIA.supAtribuiPropriedade("ConsultaBancoDados", _consultaBancoDados)
        If _municipioAntes IsNot Nothing Then
            If _semParametros Then
                TorravoPCApoioConsultas.Sql("DELETE FROM ParametroSistema")
            Else
                TorravoPCApoioConsultas.Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = @p0", _municipioAntes)
            End If
        End If
        TorravoPCSessao.Fecha()
        Limpa()
    End Sub

    Private Shared Sub Limpa()
        TorravoPCApoioConsultas.Sql("DELETE FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta BETWEEN 9500 AND 9599")
        ' The importation gives the executado the next free code: it goes by the certidão's cdPessoa.
        For Each tabela In {"Endereco", "Pessoa"}
            TorravoPCApoioConsultas.Sql("DELETE FROM " & tabela & " WHERE cdPessoa IN (SELECT cdPessoa FROM Certidao WHERE dtAnoCertidao = 2026 AND nrCertidao BETWEEN 9600 AND 9699)")
        Next
        For Each tabela In {"TributoDebito", "DebitoCertidao", "OcorrenciaCertidao", "Certidao"}
            TorravoPCApoioConsultas.Sql("DELETE FROM " & tabela & " WHERE dtAnoCertidao = 2026 AND nrCertidao BETWEEN 9600 AND 9699")
        Next
        TorravoPCApoioConsultas.Sql("DELETE FROM Cadastro WHERE cdTipoCadastro = 3 AND nrCadastro BETWEEN 9600 AND 9699")
        TorravoPCApoioConsultas.Sql("DELETE FROM Divida WHERE cdTipoCadastro = 3 AND cdDivida BETWEEN 9600 AND 9699")
        TorravoPCApoioConsultas.Sql("DELETE FROM Tributo WHERE cdTipoCadastro = 3 AND cdTributo BETWEEN 9600 AND 9699")
        TorravoPCApoioConsultas.Sql("DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9500 AND 9599")
    End Sub

    ''' <summary>A line of a fixed-width file: each value padded to the width that follows it.</summary>
    Private Shared Function Registro(ParamArray campos As Object()) As String
        Dim linha As New Text.StringBuilder
        For i As Integer = 0 To campos.Length - 1 Step 2
            linha.Append(CStr(campos(i)).PadRight(CInt(campos(i + 1))))
        Next
        Return linha.ToString()
    End Function

    ''' <summary>
    ''' A modal screen blocks the call that shows it: when the form of that type shows, acao runs on it from the message
    ''' loop, then the form is closed. The timer is returned so that the caller stops it if the form never shows.
    ''' </summary>
    Private Shared Function AoAbrir(nome As String, acao As Action(Of Form)) As Timer
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick, Sub()
                                     Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.GetType().Name = nome AndAlso x.Visible)
                                     If f Is Nothing Then Return
                                     relogio.Stop()
                                     Try
                                         acao(f)
                                     Catch ex As Exception
                                         TorravoPCSessao.Falhas.Add(ex)
                                     End Try
                                     If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                 End Sub
        relogio.Start()
        Return relogio
    End Function

    ''' <summary>
    ''' The lookup of TipoPrefixoPasta (rows 9501 and 9502) in the extended query (the screens' lookups,
    ''' modPCPROJET.funConsultaTabela, open frmConsultaBancoDados when the parameter "ConsultaBancoDados",
    ''' Parametros.inTipoConsulta, is on) and its Imprime pressed: the report's settings (frmConfiguracoesRelatorio) go to
    ''' aoConfigurar, which chooses the output and presses OK or Cancela; the report's font (Courier New) is not on this
    ''' machine, so the program asks whether to change it and, on Yes, opens the font window (frmNomeFonte), where the
    ''' user takes the fixed-pitch font it offers (counted in _fontes); the report's viewer goes to aoVisualizar. A modal
    ''' window blocks the call that shows it: each is answered from a timer. Returns the messages of the print. mais: further
    ''' rows of the table (SQL values, each after a comma).
    ''' </summary>
    Private Function ImprimeConsulta(aoConfigurar As Action(Of Object), Optional aoVisualizar As Action(Of Object) = Nothing, Optional mais As String = "") As String
        Dim mensagens As String = Nothing
        TorravoPCApoioConsultas.Sql("DELETE FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta BETWEEN 9500 AND 9599")
        TorravoPCApoioConsultas.Sql("INSERT INTO TipoPrefixoPasta (cdTipoPrefixoPasta, dsTipoPrefixoPasta) VALUES (9501, 'PX9501'), (9502, 'PX9502')" & mais)
        modTALMERIA.supAtribuiPropriedade("ConsultaBancoDados", True)
        Dim configura = AoAbrir("frmConfiguracoesRelatorio", Sub(c) aoConfigurar(c))
        Dim visualiza = AoAbrir("frmVisualizacaoRelatorio", Sub(v) aoVisualizar?.Invoke(v))
        Dim escolhe As New Timer With {.Interval = 100}
        AddHandler escolhe.Tick, Sub()
                                     Dim janela = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible AndAlso x.Text = "Font")
                                     If janela Is Nothing Then Return
                                     escolhe.Stop()
                                     _fontes += 1
                                     TorravoPCApoioConsultas.ClicaX(janela.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK"))
                                     escolhe.Start()
                                 End Sub
        escolhe.Start()
        Dim relogio = AoAbrir("frmConsultaBancoDados",
            Sub(f)
                Dim antes As Integer = _host.Mensagens.Count
                CObj(f).sbbButtonBar.Buttons("Imprime").Execute()
                mensagens = TorravoPCApoioConsultas.Msgs(antes)
            End Sub)
        Try
            TorravoPCSessao.Chama("modPCPROJET", "funConsultaTabela", "TipoPrefixoPasta")
        Finally
            relogio.Dispose()
            configura.Dispose()
            visualiza.Dispose()
            escolhe.Dispose()
        End Try
        Assert.True(TorravoPCSessao.Falhas.Count = 0, String.Join(vbLf, TorravoPCSessao.Falhas))
        Assert.True(Not _host.Mensagens.Any(Function(m) m.StartsWith("ERRO:")), TorravoPCApoioConsultas.Msgs())
        Return mensagens
    End Function

    Private _fontes As Integer

    ''' <summary>
    ''' Where the second column of each line of a printed page begins: the first ink after five blank pixel columns
    ''' (a word's gap; -1 where there is none); the lines top to bottom, a line's ink broken by two blank rows at most.
    ''' </summary>
    Private Shared Function SegundasColunas(png As String) As List(Of Integer)
        Dim inicios As New List(Of Integer)
        Using pagina As New Drawing.Bitmap(png)
            Dim tinta = Function(x As Integer, y As Integer) pagina.GetPixel(x, y).GetBrightness() < 0.75
            Dim linhas = Enumerable.Range(0, pagina.Height).Where(Function(y) Enumerable.Range(0, pagina.Width).Any(Function(x) tinta(x, y))).ToList()
            Dim i As Integer = 0
            Do While i < linhas.Count
                Dim j As Integer = i
                Do While j + 1 < linhas.Count AndAlso linhas(j + 1) - linhas(j) <= 3
                    j += 1
                Loop
                Dim y0 As Integer = linhas(i), y1 As Integer = linhas(j)
                Dim colunas = Enumerable.Range(0, pagina.Width).Select(Function(x) Enumerable.Range(y0, y1 - y0 + 1).Any(Function(y) tinta(x, y))).ToList()
                Dim primeira As Integer = colunas.IndexOf(True)
                inicios.Add(Enumerable.Range(primeira + 6, Math.Max(0, pagina.Width - primeira - 6)).
                            Where(Function(x) colunas(x) AndAlso Not colunas.Skip(x - 5).Take(5).Contains(True)).DefaultIfEmpty(-1).First())
                i = j + 1
            Loop
        End Using
        Return inicios
    End Function

    ''' <summary>
    ''' The query's result printed on the printer that README's "Start the programs" sets up: the program asks once
    ''' whether to change the missing font, the font taken serves the whole report, and the page is printed in it.
    ''' </summary>
    <Fact>
    Public Sub ConsultaBancoDadosImprime()
        Dim pasta As String = Environment.GetEnvironmentVariable("VB6_PRINT_FOLDER")
        Dim paginas As Integer = Directory.GetFiles(pasta, "*.png").Length
        Dim mensagens As String = ImprimeConsulta(Sub(c)
                                                      TorravoPCApoioConsultas.ClicaX(c.optSaida_001)
                                                      TorravoPCApoioConsultas.ClicaX(c.cmdOK)
                                                  End Sub)
        Assert.Equal("A fonte Courier New não está disponível para esta impressora. Deseja alterá-la temporariamente agora?", mensagens)
        Assert.Equal(1, _fontes)
        Dim arquivos = Directory.GetFiles(pasta, "*.png")
        Assert.Equal(paginas + 1, arquivos.Length)
        ' Below the title lines, "Codigo Descricao", "9501   PX9501", "9502   PX9502": their columns line up, as in the
        ' fixed-pitch font taken (a proportional font does not line up the spaces that pad the columns).
        Dim colunas = SegundasColunas(arquivos.OrderBy(Function(a) File.GetLastWriteTime(a)).Last())
        Assert.True(colunas.Skip(2).Take(3).Distinct().Count() = 1 AndAlso colunas(2) > 0, String.Join(" ", colunas))
    End Sub

    ''' <summary>
    ''' The query's result in PDF, the program's own PDF writer: the notice that the report's font gives way to the
    ''' PDF's Courier New comes once, and the page's lines lie at least a font's height apart, as on the printed page.
    ''' </summary>
    <Fact>
    Public Sub ConsultaBancoDadosEmPdf()
        Dim arquivo As String = Path.Combine(_host.Pasta, "consulta.pdf")
        Dim mensagens As String = ImprimeConsulta(Sub(c)
                                                      TorravoPCApoioConsultas.ClicaX(c.optSaida_003)
                                                      TorravoPCApoioConsultas.ClicaX(c.mskNmArquivo)
                                                      TorravoPCSessao.XDoTool("key ctrl+a type " & arquivo)
                                                      TorravoPCApoioConsultas.ClicaX(c.chkVisualiza)
                                                      TorravoPCApoioConsultas.ClicaX(c.cmdOK)
                                                  End Sub, mais:=", (9503, 'C:\tmp')")
        Assert.Equal("Atualmente a fonte Courier New não pode ser utilizada para a impressão PDF nativa do sistema. A fonte Courier New será utilizada em seu lugar. Poderão ocorrer diferenças no leiaute do relatório.", mensagens)
        Using pdf = UglyToad.PdfPig.PdfDocument.Open(arquivo)
            Dim letras = pdf.GetPage(1).Letters
            Dim linhas = letras.Select(Function(l) l.StartBaseLine.Y).Distinct().OrderByDescending(Function(y) y).ToList()
            Dim menor = Enumerable.Range(1, linhas.Count - 1).Min(Function(i) linhas(i - 1) - linhas(i))
            Assert.True(menor >= letras.Max(Function(l) l.PointSize), String.Join(" ", linhas) & " / " & String.Join(" ", letras.Select(Function(l) l.PointSize).Distinct()))
            ' A backslash in the text is printed once.
            Assert.Contains("C:\tmp", pdf.GetPage(1).Text)
        End Using
    End Sub

    ''' <summary>
    ''' The query's result shown on the screen (output to a file, Visualiza): the fields of the report's layout take the
    ''' values the query hands in, its header the query's title.
    ''' </summary>
    <Fact>
    Public Sub ConsultaBancoDadosVisualiza()
        Dim texto As String = Nothing
        ImprimeConsulta(Sub(c)
                            TorravoPCApoioConsultas.ClicaX(c.optSaida_002)
                            If c.chkVisualiza.Value = 0 Then TorravoPCApoioConsultas.ClicaX(c.chkVisualiza)
                            TorravoPCApoioConsultas.ClicaX(c.cmdOK)
                        End Sub, Sub(v)
                                 Dim visor = DirectCast(v, frmVisualizacaoRelatorio)
                                 ' Designed maximized, the window opens at its designed size (no window manager): the user enlarges it.
                                 visor.Size = New Drawing.Size(900, 600)
                                 TorravoPCSessao.Espera(Function() visor.txtTexto.Text.Trim() <> "", 10)
                                 texto = visor.txtTexto.Text
                             End Sub)
        Assert.True(texto IsNot Nothing AndAlso texto.Contains("Tipo de Prefixo de Pasta") AndAlso Not texto.Contains("<@"), "[" & texto & "]")
    End Sub

    ''' <summary>Imprime twice, the settings cancelled each time: the window shows its title with the report's number once.</summary>
    <Fact>
    Public Sub ConsultaBancoDadosImprimeDuasVezes()
        Dim titulos As New List(Of String)
        For vez As Integer = 1 To 2
            ImprimeConsulta(Sub(c)
                                titulos.Add(c.Text)
                                TorravoPCApoioConsultas.ClicaX(c.cmdCancela)
                            End Sub)
        Next
        Assert.Equal({"Configurações do Relatório (0)", "Configurações do Relatório (0)"}, titulos)
    End Sub

    ''' <summary>
    ''' Tabelas › Tipo de Prefixo de Pasta: the code's look-up, switched to the consulta estendida, exports its result as
    ''' text into the file named in the save dialog. The program writes it in Encoding.Default, on its Windows the ANSI code
    ''' page (1252), which the locale of README's "Start the programs" gives: the accents are kept.
    ''' </summary>
    <Fact>
    Public Sub ConsultaBancoDadosExportaTexto()
        TorravoPCApoioConsultas.Sql("INSERT INTO TipoPrefixoPasta (cdTipoPrefixoPasta, dsTipoPrefixoPasta) VALUES (9503, 'Ação'), (9504, 'A;""B""')")
        Dim arquivo As String = Path.Combine(_host.Pasta, "prefixos.txt")
        Dim estendida = AoAbrir("frmConsultaTabela", Sub(f) TorravoPCApoioConsultas.ClicaX(CObj(f).cmdConsultaEstendida))
        ' Each export's save dialog takes the file queued for it, then the CSV.
        Dim arquivos As New Queue(Of String)
        Dim exporta = AoAbrir("frmConsultaBancoDados", Sub(f)
                                                           arquivos.Enqueue(arquivo)
                                                           CObj(f).sbbButtonBar.Buttons("Exporta para Texto").Execute()
                                                           arquivos.Enqueue(Path.ChangeExtension(arquivo, "csv"))
                                                           CObj(f).sbbButtonBar.Buttons("Exporta para CSV").Execute()
                                                       End Sub)
        Dim salva As New Timer With {.Interval = 100}
        AddHandler salva.Tick, Sub()
                                   Dim dialogo = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Visible AndAlso x.Text = "Exportar o relatório para o arquivo...")
                                   If dialogo Is Nothing OrElse arquivos.Count = 0 Then Return
                                   TorravoPCSessao.XDoTool("windowfocus --sync " & dialogo.Handle.ToInt64() & " key ctrl+a type " & arquivos.Dequeue())
                                   TorravoPCApoioConsultas.ClicaX(dialogo.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Save"))
                               End Sub
        salva.Start()
        ' The dialog leaves the file's folder as the current one (as on Windows: the program's flags keep no folder); the test's goes back.
        Dim pasta As String = Environment.CurrentDirectory
        Try
            Dim tela As Form = TorravoPCApoioConsultas.AbreTela("mnuTipoPrefixoPasta", "frmTipoPrefixoPasta")
            Dim codigo As Control = CObj(tela).mskcdTipoPrefixoPasta
            TorravoPCApoioConsultas.ClicaX(codigo.Controls.OfType(Of PrilaLio.SUFocuslessButton)().Single())
        Finally
            estendida.Dispose()
            exporta.Dispose()
            salva.Dispose()
            Environment.CurrentDirectory = pasta
        End Try
        Assert.True(TorravoPCSessao.Falhas.Count = 0, String.Join(vbLf, TorravoPCSessao.Falhas))
        Assert.Contains("Exportação concluída com sucesso.", _host.Mensagens)
        Dim texto As String = Text.Encoding.GetEncoding(1252).GetString(File.ReadAllBytes(arquivo))
        Assert.StartsWith("Código Descrição" & vbLf, texto)
        Assert.Contains(vbLf & "9503   Ação" & vbLf, texto)
        ' In CSV a value holding the separator is quoted, its quotes doubled.
        Assert.Contains(vbCrLf & "9504;""A;""""B"""""";" & vbCrLf, File.ReadAllText(Path.ChangeExtension(arquivo, "csv")))
    End Sub

    <Fact>
    Public Sub ImportaCertidoes()
        ' The importation reads the default municipality of the customisation (ParametroSistema), put back afterwards.
        TorravoPCApoioConsultas.Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9501, 'Cidade 95', 'SP')")
        _semParametros = CInt(TorravoPCApoioConsultas.Sql("SELECT COUNT(*) FROM ParametroSistema")) = 0
        If _semParametros Then
            _municipioAntes = DBNull.Value
            TorravoPCApoioConsultas.Sql("INSERT INTO ParametroSistema (cdMunicipioPadrao) VALUES (9501)")
        Else
            _municipioAntes = If(TorravoPCApoioConsultas.Sql("SELECT cdMunicipioPadrao FROM ParametroSistema"), DBNull.Value)
            TorravoPCApoioConsultas.Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = 9501")
        End If
        ' No menu item nor routine opens the screen: it is opened as mdiPrincipal opens its neighbour, the importation of
        ' the accessory tables (mnuIntegImpLocalizacao_Click), with the permissions of that option, which its Form_Load
        ' gives its buttons.
        Dim opcao As ToolStripMenuItem = TorravoPCSessao.Menu("mnuIntegImpLocalizacao")
        Assert.True(modTALMERIA.supVerificaAutorizacao(opcao, ""))
        modTALMERIA.supLePermissoesFuncao(opcao)
        Dim tela As Object = TorravoPCSessao.Formulario("frmImportaCertidoes")
        tela.Show()
        Assert.True(TorravoPCSessao.Espera(Function() tela.Visible, 10))

        ' A file of another layout version (its header line "0" and the version) is refused with the program's message.
        Dim arquivo As String = Path.Combine(TorravoPCSessao.Sessao.Pasta, "Cert141226100000.txt")
        File.WriteAllLines(arquivo, {"00002", "1"})
        Dim antes As Integer = _host.Mensagens.Count
        tela.txtCaminhoArqImportacao.Text = arquivo
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() _host.Mensagens.Count > antes, 10)
        Assert.Equal("Versão do layout do aquivo (" & arquivo & ") está incompatível com o layout atual (0003) do Sistema de Procuradoria!",
                     TorravoPCApoioConsultas.Msgs(antes))

        ' A file of the current layout, in the program's code page as the AR writes it: a block a certidão, its executado (1),
        ' the certidão (2), its cadastro (3), a débito (4) and its tributo (5), on the tables of the AR (type of cadastro 3,
        ' dívida and tributo 9601).
        TorravoPCApoioConsultas.Sql("INSERT INTO Divida (cdTipoCadastro, cdDivida, dsDivida) VALUES (3, 9601, 'Taxa 96')")
        TorravoPCApoioConsultas.Sql("INSERT INTO Tributo (cdTipoCadastro, cdTributo, dsTributo, naTributo, sgTributo, cdTipoTributo) VALUES (3, 9601, 'Tributo 96', 'Trib 96', 'T96', 'T')")
        arquivo = Path.Combine(TorravoPCSessao.Sessao.Pasta, "Cert141226100100.txt")
        Dim bloco = Function(nome As String, cpf As String, rua As String, certidao As String) {
            Registro("1", 1, nome, 150, "Executado 96", 30, "F", 1, cpf, 14, "", 93, "1", 1, "1", 1, "", 108,
                     "9501", 7, "", 50, "S", 1, "", 168, "Centro", 30, rua, 50, "", 23),
            Registro("2", 1, "2026", 4, certidao, 7, "14/12/2026", 10),
            Registro("3", 1, "3", 1, certidao, 15, "0", 1, "", 21, "Proprietário 96", 150, "", 51, "1", 1, "", 100),
            Registro("4", 1, "2025", 4, "9601", 4, "0", 4, "1", 4, "10/01/2025", 10, "15/01/2025", 10, "1", 4, "2", 4, certidao, 7,
                     "20/01/2025", 10, "1", 4, "05/01/2025", 10, "", 12),
            Registro("5", 1, "9601", 4, "000000000012345", 15, "000000000010000", 15, "", 60)}
        ' The second certidão's executado has no street.
        File.WriteAllLines(arquivo, {"00003"}.Concat(bloco("Executado Noventa e Seis", "96000000001", "Rua Noventa e Seis", "9601")) _
            .Concat(bloco("Executado Noventa e Sete", "96000000002", "", "9602")), Text.Encoding.Default)
        antes = _host.Mensagens.Count
        _host.Resposta = vbNo
        tela.txtCaminhoArqImportacao.Text = arquivo
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() _host.Mensagens.Count > antes, 30)
        Assert.Equal("Importação de Certidões finalizada!", TorravoPCApoioConsultas.Msgs(antes))
        Assert.Equal("Cert141226100100.txt", TorravoPCApoioConsultas.Sql("SELECT nmArqImportacao FROM Certidao WHERE dtAnoCertidao = 2026 AND nrCertidao = 9601"))
        Assert.Equal("Executado Noventa e Seis", TorravoPCApoioConsultas.Sql("SELECT nmPessoa FROM Pessoa WHERE cdPessoa = (SELECT cdPessoa FROM Certidao WHERE dtAnoCertidao = 2026 AND nrCertidao = 9601)"))
        Assert.Equal("Rua Noventa e Seis", TorravoPCApoioConsultas.Sql("SELECT dsLogradouro FROM Endereco WHERE cdMunicipio = 9501 AND cdPessoa = (SELECT cdPessoa FROM Certidao WHERE dtAnoCertidao = 2026 AND nrCertidao = 9601)"))
        Assert.Equal("Proprietário 96", TorravoPCApoioConsultas.Sql("SELECT nmProprietRazao FROM Cadastro WHERE cdTipoCadastro = 3 AND nrCadastro = 9601"))
        Assert.Equal(9601, CInt(TorravoPCApoioConsultas.Sql("SELECT nrInscricao FROM DebitoCertidao WHERE dtAnoCertidao = 2026 AND nrCertidao = 9601 AND dtAnoDebito = 2025 AND cdDivida = 9601")))
        Assert.Equal(123.45D, CDec(TorravoPCApoioConsultas.Sql("SELECT vlTributo FROM TributoDebito WHERE dtAnoCertidao = 2026 AND nrCertidao = 9601 AND cdTributo = 9601")))
        ' A second certidão, its executado (address S) with no street: imported, the street taken as "Não informado".
        Assert.Equal("Não informado", TorravoPCApoioConsultas.Sql("SELECT dsLogradouro FROM Endereco WHERE cdPessoa = (SELECT cdPessoa FROM Certidao WHERE dtAnoCertidao = 2026 AND nrCertidao = 9602)"))
        Assert.True(TorravoPCSessao.Falhas.Count = 0, String.Join(vbLf, TorravoPCSessao.Falhas))
        TorravoPCSessao.FechaTela(tela)
    End Sub

    <Fact>
    Public Sub ConsultaProcessosRecusaFaixaInvertida()
        Dim tela As Object = TorravoPCApoioConsultas.AbreTela("mnuConProcesso", "frmConsultaProcessos")
        ' The field's validation (supValidaCampo) takes the active form: the main window gets the X input focus (there
        ' is no window manager here).
        Using xdotool = Process.Start(New ProcessStartInfo("xdotool", "windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64()) With {.UseShellExecute = False})
            TorravoPCSessao.Espera(Function() xdotool.HasExited, 10)
        End Using
        Dim mensagem As String = "Processo inicial não pode ser maior que processo final!"
        ' A start code with no end code yet, and an end code above the start code, are taken without a word; an end code
        ' below the start code is refused on leaving the end field, and a start code above the end code on leaving the
        ' start field, each field getting the focus back.
        Dim antes As Integer = _host.Mensagens.Count
        Sai(tela.mskcdProcessoInicial, "9602", tela.mskNrDistribuicao)
        Assert.Equal("", TorravoPCApoioConsultas.Msgs(antes))
        Sai(tela.mskcdProcessoFinal, "9601", tela.mskNrDistribuicao)
        Assert.Equal(mensagem, TorravoPCApoioConsultas.Msgs(antes))
        Assert.True(DirectCast(tela.mskcdProcessoFinal, Control).ContainsFocus)
        antes = _host.Mensagens.Count
        Sai(tela.mskcdProcessoFinal, "9610", tela.mskNrDistribuicao)
        Assert.Equal("", TorravoPCApoioConsultas.Msgs(antes))
        Sai(tela.mskcdProcessoInicial, "9620", tela.mskNrDistribuicao)
        Assert.Equal(mensagem, TorravoPCApoioConsultas.Msgs(antes))
        Assert.True(DirectCast(tela.mskcdProcessoInicial, Control).ContainsFocus)
        Assert.True(TorravoPCSessao.Falhas.Count = 0, String.Join(vbLf, TorravoPCSessao.Falhas))
        TorravoPCSessao.FechaTela(tela)
    End Sub

    ''' <summary>Types the text into the field and moves the focus on to the next one, as the user leaves a field.</summary>
    Private Shared Sub Sai(campo As Object, texto As String, proximo As Control)
        DirectCast(campo, Control).Select()
        TorravoPCSessao.Espera(Function() DirectCast(campo, Control).ContainsFocus, 1)
        campo.Text = texto
        proximo.Select()
        TorravoPCSessao.Espera(Function() False, 1)
    End Sub

End Class
