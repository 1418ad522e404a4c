Imports System.Diagnostics
Imports System.IO
Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' 019's Integrações TJ by files behind the licence check (TorravoPCSessao): the shipment of fiscal executions to the
''' court (frmGeraExecucaoFiscal, RJ layout) and the court's return (frmAtualizaEntradaTJ), on rows the tests save
''' (codes 9400-9499, 940-949 where a field holds three digits; default municipality Velvaren, RJ, the TJ's 941).
''' </summary>
Public Class TorravoPCIntegracoesTJTests
    Implements IDisposable

    Private ReadOnly _host As HostDosTestes
    Private ParametrosAntes As Dictionary(Of String, Object)
    ''' <summary>The program's folder (App6.Path), where the shipment, the return files and their logs are.</summary>
    Private ReadOnly Pasta As String = Path.GetDirectoryName(Application.ExecutablePath)

    Public Sub New()
        _host = AbreSessao()
        Limpa()
        Referencias()
        Configura()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Limpa()
            Restaura()
            For Each arquivo In Directory.GetFiles(Pasta, "*execfiscal941_94*.txt").Concat(Directory.GetFiles(Pasta, "envio0094*.log")).Concat(Directory.GetFiles(Pasta, "ret" & Today.ToString("ddMMyyyy") & "*.log")).Concat(Directory.GetFiles(Pasta, "and" & Today.ToString("ddMMyyyy") & "*.log")).Concat(Directory.GetFiles(Pasta, "tjrjmov941_94*.txt")).Concat(Directory.GetFiles(Pasta, "exfiscal0094*.txt")).Concat(Directory.GetFiles(Pasta, "exprod.txt"))
                File.Delete(arquivo)
            Next
        Finally
            TorravoPCSessao.Fecha()
        End Try
    End Sub

    Private Shared Sub Limpa()
        For Each comando In {"DELETE FROM OcorrenciaCertidao WHERE dtAnoCertidao = 1994 AND nrCertidao BETWEEN 9400 AND 9499",
                             "DELETE FROM TributoDebito WHERE dtAnoCertidao = 1994 AND nrCertidao BETWEEN 9400 AND 9499",
                             "DELETE FROM DebitoCertidao WHERE dtAnoCertidao = 1994 AND nrCertidao BETWEEN 9400 AND 9499",
                             "DELETE FROM Certidao WHERE dtAnoCertidao = 1994 AND nrCertidao BETWEEN 9400 AND 9499",
                             "DELETE FROM Divida WHERE cdTipoCadastro = 3 AND cdDivida BETWEEN 940 AND 949",
                             "DELETE FROM Andamento WHERE cdProcesso BETWEEN 9400 AND 9499",
                             "DELETE FROM PessoaProcesso WHERE cdProcesso BETWEEN 9400 AND 9499",
                             "DELETE FROM Processo WHERE cdProcesso BETWEEN 9400 AND 9499",
                             "DELETE FROM Envio WHERE cdEnvio BETWEEN 9400 AND 9499",
                             "DELETE FROM Endereco WHERE cdPessoa BETWEEN 9400 AND 9499",
                             "DELETE FROM Advogado WHERE cdPessoa BETWEEN 9400 AND 9499",
                             "DELETE FROM Pessoa WHERE cdPessoa BETWEEN 9400 AND 9499",
                             "DELETE FROM Assunto WHERE cdArea BETWEEN 940 AND 949",
                             "DELETE FROM TipoAcao WHERE cdArea BETWEEN 940 AND 949",
                             "DELETE FROM Area WHERE cdArea BETWEEN 940 AND 949",
                             "DELETE FROM Vara WHERE cdOrgao BETWEEN 9400 AND 9499",
                             "DELETE FROM Orgao WHERE cdOrgao BETWEEN 9400 AND 9499",
                             "DELETE FROM Fase WHERE cdFase BETWEEN 9400 AND 9499",
                             "DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9400 AND 9499"}
            Sql(comando)
        Next
    End Sub

    ''' <summary>
    ''' The municipality (Velvaren, RJ, the TJ's 941), the author (the prefeitura), an executado with his address and
    ''' a lawyer, the fiscal execution's area, type of action and subject, an órgão with its vara (the TJ's serventia
    ''' 9401), a debt of the TJ's nature 941; processo 9401 of April 1994, of the executado and the lawyer, with the
    ''' certidão 1994/9401 of 123,45; processo 9402 alike but without certidão.
    ''' </summary>
    Private Shared Sub Referencias()
        If CInt(Sql("SELECT COUNT(*) FROM UnidadeFederacao WHERE sgUf = 'RJ'")) = 0 Then Sql("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('RJ', 'Rio de Janeiro')")
        If CInt(Sql("SELECT COUNT(*) FROM UnidadeFederacao WHERE sgUf = 'SP'")) = 0 Then Sql("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('SP', 'São Paulo')")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf, cdMunicipioTJ) VALUES (9401, 'Velvaren', 'RJ', 941), (9402, 'Orvalia', 'SP', 942)")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9401, 'Prefeitura Municipal de Velvaren', 'J', 12345678000199)")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf, nrIdentidade, nmOrgaoIdentidade, nmPai, nmMae, dtNascimento, sgEstadoNaturalidade) " &
            "VALUES (9402, 'Ana Souza', 'Ana Souza', 'F', 11122233344, '12.345.678-9', 'IFP', 'João Souza', 'Maria Souza', '1970-05-20', 'RJ')")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9403, 'Paulo Procurador', 'F', 55566677788)")
        Sql("INSERT INTO Advogado (cdPessoa, nrOAB, sgUF, inProcurador) VALUES (9403, '12345', 'RJ', 'S')")
        Sql("INSERT INTO Endereco (cdPessoa, inTipoEndereco, cdMunicipio, inLocalExtra, dsComplemento, nrImovel, dsBairro, dsLogradouro, cdCep) " &
            "VALUES (9402, 1, 9401, 'S', 'casa', '20', 'Centro', 'Rua B', 20000001)")
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (941, 'Fiscal 94')")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao) VALUES (941, 941, 'Execução Fiscal 94')")
        Sql("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto) VALUES (941, 941, 941, 'Dívida Ativa 94')")
        Sql("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia) VALUES (9401, 'Fórum de Velvaren', 1)")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara, cdServentiaTJ) VALUES (9401, 1, '1ª Vara Cível', 9401), (9401, 2, 'Vara Fiscal 94', NULL)")
        Sql("INSERT INTO Fase (cdFase, dsFase) VALUES (9401, 'Citação 94')")
        Sql("INSERT INTO Divida (cdTipoCadastro, cdDivida, dsDivida, cdDividaTJ) VALUES (3, 941, 'Taxa 94', 941)")
        For Each cd In {9401, 9402}
            Sql("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, vlCausa, cdArea, cdTipoAcao, cdAssunto) VALUES (@p0, @p1, 'A', 123.45, 941, 941, 941)", cd, New Date(1994, 4, cd - 9390))
            Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inTipoPessoa) VALUES (@p0, 9401, 'S', 1), (@p0, 9402, 'S', 2), (@p0, 9403, 'S', 3)", cd)
        Next
        Sql("UPDATE Processo SET cdProcessoSP = 55501 WHERE cdProcesso = 9401")
        Sql("INSERT INTO Certidao (dtAnoCertidao, nrCertidao, cdPessoa, dtEmissao, inOrigemDados, cdProcesso) VALUES (1994, 9401, 9402, '1994-03-01', 'I', 9401)")
        Sql("INSERT INTO DebitoCertidao (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela, dtLancamento) VALUES (1994, 9401, 3, 9401, 1993, 941, 0, 1, '1993-01-01')")
        Sql("INSERT INTO TributoDebito (dtAnoCertidao, nrCertidao, cdTipoCadastro, nrCadastro, dtAnoDebito, cdDivida, cdSubDivida, nrParcela, cdTributo, vlTributo, vlTributoOriginal) " &
            "VALUES (1994, 9401, 3, 9401, 1993, 941, 0, 1, 1, 123.45, 100)")
    End Sub

    ''' <summary>The customisation the screens read (ParametroSistema), put back as it was afterwards.</summary>
    Private Sub Configura()
        ParametrosAntes = GuardaParametroSistema()
        Sql("UPDATE ParametroSistema SET inRetornoAR = 'S', cdMunicipioPadrao = 9401, cdPessoaAutorPadrao = 9401, cdAreaExecucaoFiscal = 941, cdTipoAcaoExecucaoFiscal = 941, " &
            "cdAssuntoExecucaoFiscal = 941, cdOrgaoExecucaoFiscal = 9401, cdProximoEnvio = 9401")
        ' The occurrences of the certidões are kept only with the AR exchange on, as Main reads it after the login.
        Assert.True(CBool(TorravoPCSessao.Chama("modPCPROJET", "funVerificaRetornoAR")))
    End Sub

    Private Sub Restaura()
        RestauraParametroSistema(ParametrosAntes)
        TorravoPCSessao.Chama("modPCPROJET", "funVerificaRetornoAR")
    End Sub

    ''' <summary>Generates the shipment of the processos of April 1994 (all ticked); returns the shipment's lines.</summary>
    Private Function GeraEnvio(Optional nome As String = "execfiscal941_9401.txt") As String()
        Dim tela As Object = AbreTela("mnuIntegGeraProcessos", "frmGeraExecucaoFiscal")
        tela.mskdtInicial.Text = "01/04/1994"
        tela.mskdtFinal.Text = "30/04/1994"
        tela.picTabs.Tab = 1
        Assert.Equal(2, CInt(tela.trgProcesso.Rows))
        tela.cmdMarcador.PerformClick()
        _host.Resposta = vbNo
        tela.cmdGrava.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        FechaTela(tela)
        Dim arquivo As String = Path.Combine(Pasta, nome)
        Assert.True(File.Exists(arquivo), Msgs())
        Return File.ReadAllLines(arquivo, Text.Encoding.Default)
    End Function

    ''' <summary>
    ''' RJ layout: processo 9401 goes in shipment 9401 (header, processo, executado, certidão, trailer); 9402, without
    ''' certidão, is left out, logged and flagged rejected on generation.
    ''' </summary>
    <Fact>
    Public Sub GeraExecucaoFiscalRJ()
        Dim linhas = GeraEnvio()
        Assert.Contains("Arquivo(s) de envio ao TJ gerado(s) com o(s) seguinte(s) nome(s): execfiscal941_9401.txt", _host.Mensagens)
        Assert.Equal(5, linhas.Length)
        Assert.Equal("1" & "00941" & "12345678000199", linhas(0).Substring(0, 20))
        Assert.Equal(Today.Year & "009401" & Today.ToString("ddMMyyyy"), linhas(0).Substring(80))
        Assert.Equal("2" & "0000009401" & "11041994" & "00000" & Space(8) & "000000000012345" & "01" & New String("0"c, 15) & Space(20) & "00000" & Space(100), linhas(1))
        Assert.Equal("3" & "0000009401" & "Ana Souza".PadRight(60) & "11122233344" & New String("0"c, 14) & "0012345678" & "IFP".PadRight(10) & "João Souza".PadRight(60) &
                     "Maria Souza".PadRight(60) & "20051970" & "RJ" & "014" & "Rua B".PadRight(60) & "20".PadRight(10) & "casa".PadRight(30) & "Centro".PadRight(40) &
                     "941".PadRight(40) & "20000001" & "RJ", linhas(2))
        Assert.Equal("4" & "0000009401" & "0000009401" & "1994" & "000000000012345" & "941" & "9401".PadRight(20) & "Ana Souza".PadRight(60), linhas(3))
        Assert.Equal("9" & "000001" & "000001" & "000001", linhas(4))
        ' The shipment, its processo and the rejected one, and the log the program offered to open.
        Assert.Equal("9401 9401 1 1 1 1 N", Sql("SELECT CONCAT(cdInicialProcesso, ' ', cdFinalProcesso, ' ', qtProcessos, ' ', qtExecutados, ' ', qtCertidoes, ' ', qtDividaAvulsa, ' ', inDocumentosEmitidos) FROM Envio WHERE cdEnvio = 9401"))
        Assert.Equal(9401L, CLng(Sql("SELECT cdEnvio FROM Processo WHERE cdProcesso = 9401")))
        Assert.Equal("S", Sql("SELECT inRejeitadoGeracao FROM Processo WHERE cdProcesso = 9402"))
        Assert.IsType(Of DBNull)(Sql("SELECT cdEnvio FROM Processo WHERE cdProcesso = 9402"))
        Assert.Equal(9402, CInt(Sql("SELECT cdProximoEnvio FROM ParametroSistema")))
        Dim log = Path.Combine(Pasta, "envio009401.log")
        Assert.Contains(_host.Mensagens, Function(m) m.StartsWith("ATENÇÃO! Houveram erros de geração. Um arquivo de LOG foi gerado com o nome ") AndAlso m.Contains("envio009401.log"))
        Assert.Contains("Processo 9402: não há certidão no processo.", File.ReadAllLines(log, Text.Encoding.Default))
    End Sub

    ''' <summary>
    ''' The court's RJ return of shipment 9401 (retexecfiscal941_9401.txt, the shipment's lines with the court's answer):
    ''' processo 9401 distributed to the vara of serventia 9401, processo 9402 refused with a message. The first gets its
    ''' vara, órgão, distribution and return number, and its certidão the occurrence; the second is flagged rejected by
    ''' the TJ. The same return again is refused.
    ''' </summary>
    <Fact>
    Public Sub AtualizaEntradaTJRJ()
        Dim envio = GeraEnvio()
        ' Processo 9402, of an earlier shipment, with its certidão.
        Sql("INSERT INTO Certidao (dtAnoCertidao, nrCertidao, cdPessoa, dtEmissao, inOrigemDados, cdProcesso) VALUES (1994, 9402, 9402, '1994-03-01', 'M', 9402)")
        Dim processo = envio(1).Substring(0, 19) & "09401" & "06051994" & envio(1).Substring(32, 32) & "1994.001.009401-0".PadRight(20) & envio(1).Substring(84)
        Dim recusado = "2" & "0000009402" & "12041994" & Space(45) & Space(20) & "00000" & "EXECUTADO SEM CERTIDAO"
        Dim retorno = Path.Combine(Pasta, "retexecfiscal941_9401.txt")
        File.WriteAllLines(retorno, {envio(0), processo, envio(2), envio(3), recusado, "9000002000001000001"}, Text.Encoding.Default)

        Dim tela As Object = AbreTela("mnuIntegAtualizaProcessos", "frmAtualizaEntradaTJ")
        Assert.Equal("O arquivo será atualizado de acordo com layout deste Estado: Rio de Janeiro", CStr(tela.lblMsgEstado.Caption))
        tela.mskCaminhoArqImportacao.Text = retorno
        _host.Resposta = vbNo
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Problemas na Atualização!", CStr(tela.lblSituacao.Caption))
        Assert.Contains(_host.Mensagens, Function(m) m.StartsWith("ATENÇÃO! Ocorreram problemas no arquivo de retorno do TJ."))
        Assert.Equal("1 9401 1994.001.009401-0 1994-05-06 N 9401", Sql("SELECT CONCAT(cdVara, ' ', cdOrgao, ' ', nrDistribuicao, ' ', CONVERT(VARCHAR(10), dtDistribuicao, 120), ' ', inRejeitadoTJ, ' ', nrRetornoTJ) FROM Processo WHERE cdProcesso = 9401"))
        Assert.Equal("1994.001.009401-0 Processo enviado para ajuizamento", Sql("SELECT CONCAT(nrDistribuicao, ' ', dsOcorrencia) FROM OcorrenciaCertidao WHERE dtAnoCertidao = 1994 AND nrCertidao = 9401 AND cdProcesso = 9401"))
        Assert.Equal("S", Sql("SELECT inRejeitadoTJ FROM Processo WHERE cdProcesso = 9402"))
        Dim log = Directory.GetFiles(Pasta, "ret" & Today.ToString("ddMMyyyy") & "*.log").Single()
        Assert.Contains("MENSAGEM DE ERRO: EXECUTADO SEM CERTIDAO", File.ReadAllText(log, Text.Encoding.Default))

        ' The same return again: refused.
        Dim antes As Integer = _host.Mensagens.Count
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Este arquivo já foi importado!", Msgs(antes))
        FechaTela(tela)
    End Sub

    ''' <summary>The same return with processo 9402 refused while it has no certidão: it is flagged and logged, with no error.</summary>
    <Fact>
    Public Sub AtualizaEntradaTJRJRecusaProcessoSemCertidao()
        Dim envio = GeraEnvio()
        Dim processo = envio(1).Substring(0, 19) & "09401" & "06051994" & envio(1).Substring(32, 32) & "1994.001.009401-0".PadRight(20) & envio(1).Substring(84)
        Dim recusado = "2" & "0000009402" & "12041994" & Space(45) & Space(20) & "00000" & "EXECUTADO SEM CERTIDAO"
        Dim retorno = Path.Combine(Pasta, "retexecfiscal941_9401.txt")
        File.WriteAllLines(retorno, {envio(0), processo, envio(2), envio(3), recusado, "9000002000001000001"}, Text.Encoding.Default)

        Dim tela As Object = AbreTela("mnuIntegAtualizaProcessos", "frmAtualizaEntradaTJ")
        tela.mskCaminhoArqImportacao.Text = retorno
        _host.Resposta = vbNo
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        FechaTela(tela)
        Assert.DoesNotContain(_host.Mensagens, Function(m) m.Contains("<Excecao>"))
        Assert.Equal("S", Sql("SELECT inRejeitadoTJ FROM Processo WHERE cdProcesso = 9402"))
        Dim log = Directory.GetFiles(Pasta, "ret" & Today.ToString("ddMMyyyy") & "*.log").Single()
        Assert.Contains("Código do processo: 9402" & vbNewLine & "MENSAGEM DE ERRO: EXECUTADO SEM CERTIDAO", File.ReadAllText(log, Text.Encoding.Default))
    End Sub

    ''' <summary>
    ''' The TJ's RJ movements (tjrjmov941_001.txt, tab-separated: header, then a record a movement): an inclusion and a
    ''' change of processo 9401's first andamento are applied; a movement of a processo the program lacks is logged.
    ''' </summary>
    <Fact>
    Public Sub AtualizaAndamentosTJRJ()
        Dim arquivo = Path.Combine(Pasta, "tjrjmov941_9401.txt")
        Dim registro = Function(processo As Integer, tipo As String, prazo As String) String.Join(vbTab, {"2", CStr(processo), "1994.001.009401-0", "1", tipo, "9401", "10051994", "",
                                                                                                    "1", "", prazo, "Cartório", "1º Ofício", "", "", "", "0", "", "Citação expedida"})
        File.WriteAllLines(arquivo, {String.Join(vbTab, {"1", "941", "01051994", "31051994", "2", "3"}), registro(9401, "I", "15"), registro(9401, "A", "30"), registro(9499, "I", "15")}, Text.Encoding.Default)
        Dim tela As Object = AbreTela("mnuIntegAtualizaAndamento", "frmAtualizaAndamentosTJ")
        tela.mskCaminhoArqImportacao.Text = arquivo
        _host.Resposta = vbNo
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        FechaTela(tela)
        Assert.Equal("9401 1994-05-10 30 Cartório 1º Ofício Citação expedida", Sql("SELECT CONCAT(cdFase, ' ', CONVERT(VARCHAR(10), dtInicioFase, 120), ' ', qtPrazoFase, ' ', nmDestinoRemessa, ' ', nmSetorServentia, ' ', dsTextoFase) FROM Andamento WHERE cdProcesso = 9401 AND nrSequencia = 1"))
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM Andamento WHERE cdProcesso IN (9401, 9499)")))
        Assert.Contains(_host.Mensagens, Function(m) m.StartsWith("ATENÇÃO! Ocorreram problemas no arquivo de andamento do TJ."))
        Dim log = Directory.GetFiles(Pasta, "and" & Today.ToString("ddMMyyyy") & "*.log").Single()
        Assert.Contains("Registro não pode ser atualizado, pois não consta no Sistema o Código do Processo 9499!", File.ReadAllText(log, Text.Encoding.Default))
    End Sub

    ''' <summary>
    ''' SP layout (default municipality Orvalia, SP): processo 9401 goes in exfiscal009401.txt as one bracketed line;
    ''' 9402, without its SP number, is left out and logged only. The court's exprod.txt (SAJPG5: distribution with
    ''' "/", the vara by name) then gives 9401 its vara, órgão and distribution, and its certidão the occurrence.
    ''' </summary>
    <Fact>
    Public Sub GeraExecucaoFiscalEAtualizaEntradaTJSP()
        Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = 9402")
        Dim linhas = GeraEnvio("exfiscal009401.txt")
        Assert.Equal({"[19949401][55501][" & Today.Year & "][123,45][Ana Souza][11122233344][12345678][Rua B][20][casa][Centro][941][20000001][RJ][12345678000199]"}, linhas)
        Assert.Equal(9401L, CLng(Sql("SELECT cdEnvio FROM Processo WHERE cdProcesso = 9401")))
        Assert.IsType(Of DBNull)(Sql("SELECT inRejeitadoGeracao FROM Processo WHERE cdProcesso = 9402"))
        Assert.Contains("Processo 9402: sem número de processo SP.", File.ReadAllLines(Path.Combine(Pasta, "envio009401.log"), Text.Encoding.Default))

        Dim retorno = Path.Combine(Pasta, "exprod.txt")
        File.WriteAllLines(retorno, {"[19949401][55501][1994][0][000123/1994][Vara Fiscal 94][06/05/1994][0]"}, Text.Encoding.Default)
        Dim tela As Object = AbreTela("mnuIntegAtualizaProcessos", "frmAtualizaEntradaTJ")
        Assert.Equal("O arquivo será atualizado de acordo com layout deste Estado: São Paulo", CStr(tela.lblMsgEstado.Caption))
        tela.mskCaminhoArqImportacao.Text = retorno
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Atualização ocorrida com sucesso!", CStr(tela.lblSituacao.Caption))
        FechaTela(tela)
        Assert.Equal("2 9401 000123 1994-05-06 N ", Sql("SELECT CONCAT(cdVara, ' ', cdOrgao, ' ', nrDistribuicao, ' ', CONVERT(VARCHAR(10), dtDistribuicao, 120), ' ', inRejeitadoTJ, ' ', nrRetornoTJ) FROM Processo WHERE cdProcesso = 9401"))
        Assert.Equal("000123 Processo enviado para ajuizamento", Sql("SELECT CONCAT(nrDistribuicao, ' ', dsOcorrencia) FROM OcorrenciaCertidao WHERE dtAnoCertidao = 1994 AND nrCertidao = 9401 AND cdProcesso = 9401"))
    End Sub

    ''' <summary>
    ''' The SP return of processo 9401 (its certidão 1994/9401, its SP number 55501) with a vara the program lacks: the
    ''' line is logged and processo 9401 is flagged rejected by the TJ.
    ''' </summary>
    <Fact>
    Public Sub AtualizaEntradaTJSPRecusaVaraDesconhecida()
        Sql("UPDATE ParametroSistema SET cdMunicipioPadrao = 9402")
        Dim retorno = Path.Combine(Pasta, "exprod.txt")
        File.WriteAllLines(retorno, {"[19949401][55501][1994][0][000123/1994][Vara Outra 94][06/05/1994][0]"}, Text.Encoding.Default)
        Dim tela As Object = AbreTela("mnuIntegAtualizaProcessos", "frmAtualizaEntradaTJ")
        tela.mskCaminhoArqImportacao.Text = retorno
        _host.Resposta = vbNo
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Problemas na Atualização!", CStr(tela.lblSituacao.Caption))
        FechaTela(tela)
        Assert.Equal("S", Sql("SELECT inRejeitadoTJ FROM Processo WHERE cdProcesso = 9401"))
    End Sub

    ''' <summary>Types the shipment's number and leaves the field as Tab does (its Leave).</summary>
    Private Shared Sub SaiDoEnvio(tela As Object, envio As String)
        ' The main window gets the X input focus (no window manager runs under Xvfb), so that the screen is the active form.
        Using p = Process.Start(New ProcessStartInfo("xdotool", "windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64()) With {.UseShellExecute = False})
            TorravoPCSessao.Espera(Function() p.HasExited, 10)
        End Using
        TorravoPCSessao.Espera(Function() Form.ActiveForm IsNot Nothing, 2)
        tela.msknrEnvio.Focus()
        TorravoPCSessao.Espera(Function() False, 0)
        tela.msknrEnvio.Text = envio
        DirectCast(tela, Form).SelectNextControl(tela.msknrEnvio, True, True, True, True)
        TorravoPCSessao.Espera(Function() False, 0)
    End Sub

    ''' <summary>
    ''' Shipment 9401 with processo 9401 refused by the TJ and 9402 pending: the refused one is listed first and
    ''' released alone (the shipment stays); then the pending one, and the empty shipment is deleted. An unknown
    ''' shipment is refused.
    ''' </summary>
    <Fact>
    Public Sub LiberaProcessosParaReenvio()
        Sql("INSERT INTO Envio (cdEnvio, cdInicialProcesso, cdFinalProcesso, dtEnvio, qtDividaAvulsa, qtCertidoes, qtProcessos, qtExecutados, inDocumentosEmitidos) VALUES (9401, 9401, 9402, '1994-04-30', 0, 1, 2, 2, 'N')")
        Sql("UPDATE Processo SET cdEnvio = 9401, inRejeitadoTJ = CASE cdProcesso WHEN 9401 THEN 'S' END WHERE cdProcesso IN (9401, 9402)")
        Dim tela As Object = AbreTela("mnuIntegReenviaProcessosTJ", "frmLiberaProcEnvio")
        Dim antes As Integer = _host.Mensagens.Count
        SaiDoEnvio(tela, "9499")
        Assert.Equal("Número de envio não encontrado!", Msgs(antes))

        For Each passo In {New With {.Lista = "Processos Rejeitados do Envio", .Processo = 9401, .Envios = 1},
                           New With {.Lista = "Processos Integrantes do Envio", .Processo = 9402, .Envios = 0}}
            SaiDoEnvio(tela, "9401")
            Assert.Equal(passo.Lista, CStr(tela.lblPesquisa.Caption))
            Assert.Equal(1, CInt(tela.trgProcesso.Rows))
            tela.cmdMarcador.PerformClick()
            tela.sbbButtonBar.Buttons("Libera").Execute()
            TorravoPCSessao.Espera(Function() False, 0)
            Assert.Equal(" ", Sql("SELECT CONCAT(cdEnvio, ' ', inRejeitadoTJ) FROM Processo WHERE cdProcesso = @p0", passo.Processo))
            Assert.Equal(passo.Envios, CInt(Sql("SELECT COUNT(*) FROM Envio WHERE cdEnvio = 9401")))
        Next
        FechaTela(tela)
    End Sub

End Class
