Imports System.IO
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' 019's Integrações with the Sistema de Arrecadação by files, behind the licence check (TorravoPCSessao): the AR's
''' files written in the program's folder in the layouts the program reads, imported through the screens of
''' mdiPrincipal's menu; the rows they bring use codes 9750-9774 (UFs 'ZP' and 'ZQ'; TipoCadastro 9, its field being
''' one digit wide).
''' </summary>
Public Class TorravoPCIntegracoesARArquivosTests
    Implements IDisposable

    Private ReadOnly _host As HostDosTestes
    Private ReadOnly ParametrosAntes As Dictionary(Of String, Object)
    ''' <summary>The program's folder (App6.Path), where the AR's files and the import logs are.</summary>
    Private ReadOnly Pasta As String = Path.GetDirectoryName(Application.ExecutablePath)

    Public Sub New()
        _host = AbreSessao()
        Limpa()
        ' The default municipality (9750, of UF ZP) the records without a municipality fall into; the AR exchange on.
        Sql("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('ZP', 'Zeplândia')")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9750, 'Vila Padrão', 'ZP')")
        ParametrosAntes = GuardaParametroSistema()
        Sql("UPDATE ParametroSistema SET inRetornoAR = 'S', cdMunicipioPadrao = 9750, inAtuRegTabAcessoria = 'N'")
        Assert.True(CBool(TorravoPCSessao.Chama("modPCPROJET", "funVerificaRetornoAR")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Limpa()
            Sql("DELETE FROM OcorrenciaCertidaoAtualizacao WHERE nrArquivo BETWEEN 9775 AND 9799")
            File.Delete(Path.Combine(Pasta, "ARPC9775.txt"))
            File.Delete(Path.Combine(Pasta, "ARPC9776.txt"))
            RestauraParametroSistema(ParametrosAntes)
            TorravoPCSessao.Chama("modPCPROJET", "funVerificaRetornoAR")
            For Each arquivo In {"TabAcess.txt", "TabAcess.log"}
                File.Delete(Path.Combine(Pasta, arquivo))
            Next
        Finally
            TorravoPCSessao.Fecha()
        End Try
    End Sub

    Private Shared Sub Limpa()
        For Each comando In {"DELETE FROM Tributo WHERE cdTipoCadastro = 9 OR cdTributo BETWEEN 9750 AND 9774",
                             "DELETE FROM Divida WHERE cdTipoCadastro = 9 OR cdDivida BETWEEN 9750 AND 9774",
                             "DELETE FROM TipoCadastro WHERE cdTipoCadastro = 9",
                             "DELETE FROM PosicaoLogradouro WHERE cdMunicipio BETWEEN 9750 AND 9774",
                             "DELETE FROM Logradouro WHERE cdMunicipio BETWEEN 9750 AND 9774",
                             "DELETE FROM TipoLogradouro WHERE cdTpLogradouro BETWEEN 9750 AND 9774",
                             "DELETE FROM Bairro WHERE cdMunicipio BETWEEN 9750 AND 9774",
                             "DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9750 AND 9774",
                             "DELETE FROM UnidadeFederacao WHERE sgUf IN ('ZP', 'ZQ')"}
            Sql(comando)
        Next
    End Sub

    ''' <summary>Writes TabAcess.txt (header "0" and layout version "0000", then the records) and imports it through the screen.</summary>
    Private Sub ImportaTabelas(ParamArray registros As String())
        ' As the AR writes it: the program's code page, no byte-order mark.
        File.WriteAllBytes(Path.Combine(Pasta, "TabAcess.txt"), Text.Encoding.Default.GetBytes(String.Join(vbCrLf, {"00000"}.Concat(registros)) & vbCrLf))
        Dim tela As Object = AbreTela("mnuIntegImpLocalizacao", "frmImportaTabelasAcessorias")
        _host.Resposta = vbNo
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        FechaTela(tela)
    End Sub

    ''' <summary>
    ''' Importa Tabelas Acessórias (TabAcess.txt, fixed-width records 1-9): a UF, a municipality of it, a bairro, a type
    ''' of street, a street with its segment, a type of registry, a debt and a tax of it are stored. A bad record (a UF
    ''' without name) rolls back the whole file and is logged.
    ''' </summary>
    <Fact>
    Public Sub ImportaTabelasAcessorias()
        ImportaTabelas("1" & "ZQ" & "Zequínia",
                       "2" & "0009751" & "Vila Zeta".PadRight(50) & "ZQ",
                       "3" & "0009752" & "Bairro Zeta".PadRight(50) & "0009751",
                       "4" & "9753" & "Travessa Zeta".PadRight(20) & "TVZ",
                       "5" & "0009754" & "Travessa das Zetas".PadRight(50) & "Tv. Zetas".PadRight(30) & "0009751",
                       "6" & "0009754" & "01" & "9753" & "20009754" & "Segmento Zeta".PadRight(50) & "0009752" & "0009751",
                       "7" & "9" & "Cadastro Zeta".PadRight(30) & "Zeta",
                       "8" & "9" & "9755" & "Dívida Zeta".PadRight(30) & "Div Zeta".PadRight(10) & "DZ",
                       "9" & "9" & "9756" & "Tributo Zeta".PadRight(30) & "Trib Zeta".PadRight(10) & "TZ" & "T")
        Assert.Contains("Importação de Tabelas Acessórias finalizada!", _host.Mensagens)
        Assert.Equal("Zequínia", Sql("SELECT nmUf FROM UnidadeFederacao WHERE sgUf = 'ZQ'"))
        Assert.Equal("Vila Zeta ZQ", Sql("SELECT CONCAT(nmMunicipio, ' ', sgUf) FROM Municipio WHERE cdMunicipio = 9751"))
        Assert.Equal("Bairro Zeta", Sql("SELECT nmBairro FROM Bairro WHERE cdMunicipio = 9751 AND cdBairro = 9752"))
        Assert.Equal("Travessa Zeta TVZ", Sql("SELECT CONCAT(nmTpLogradouro, ' ', naTpLogradouro) FROM TipoLogradouro WHERE cdTpLogradouro = 9753"))
        Assert.Equal("Travessa das Zetas Tv. Zetas", Sql("SELECT CONCAT(nmLogradouro, ' ', naLogradouro) FROM Logradouro WHERE cdMunicipio = 9751 AND cdLogradouro = 9754"))
        Assert.Equal("9753 20009754 Segmento Zeta 9752", Sql("SELECT CONCAT(cdTpLogradouro, ' ', cdCep, ' ', dsSegmento, ' ', cdBairro) FROM PosicaoLogradouro WHERE cdMunicipio = 9751 AND cdLogradouro = 9754 AND nrSegmento = 1"))
        Assert.Equal("Cadastro Zeta Zeta", Sql("SELECT CONCAT(dsTipoCadastro, ' ', naTipoCadastro) FROM TipoCadastro WHERE cdTipoCadastro = 9"))
        Assert.Equal("Dívida Zeta Div Zeta DZ", Sql("SELECT CONCAT(dsDivida, ' ', dsDividaReduz, ' ', dsDividaAbrev) FROM Divida WHERE cdTipoCadastro = 9 AND cdDivida = 9755"))
        Assert.Equal("Tributo Zeta Trib Zeta TZ T", Sql("SELECT CONCAT(dsTributo, ' ', naTributo, ' ', sgTributo, ' ', cdTipoTributo) FROM Tributo WHERE cdTipoCadastro = 9 AND cdTributo = 9756"))

        ' A bad record: nothing of the file stays, the log tells why.
        _host.Mensagens.Clear()
        ImportaTabelas("3" & "0009757" & "Bairro Desfeito".PadRight(50) & "0009751",
                       "1" & "ZR")
        Dim log As String = Path.Combine(Pasta, "TabAcess.log")
        Assert.Contains(_host.Mensagens, Function(m) m.StartsWith("Houveram erros de Importação verifique os detalhes no arquivo: ") AndAlso m.EndsWith("TabAcess.log"))
        Assert.Equal({"ERRO - Registro de UF Inválido!", "1ZR"}, File.ReadAllLines(log, Text.Encoding.Default))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Bairro WHERE cdBairro = 9757")))
    End Sub

    ''' <summary>Types the AR's return over "nnnn" of the screen's default name (the program's folder, "\" as written) and imports it.</summary>
    Private Function AtualizaMovimentos(numero As String) As String
        Dim tela As Object = AbreTela("mnuAtualizaMovArqAR", "frmAtualizaEntradaAR")
        tela.mskCaminhoArqImportacao.Text = CStr(tela.mskCaminhoArqImportacao.Text).Replace("nnnn", numero)
        tela.sbbButtonBar.Buttons("Importa").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        FechaTela(tela)
        Return CStr(Sql("SELECT CONCAT(CONVERT(VARCHAR(10), dtAtualizacaoAR, 120), '') FROM OcorrenciaCertidaoAtualizacao WHERE nrArquivo = @p0", CInt(numero)))
    End Function

    ''' <summary>
    ''' Atualiza Movimentos: the AR's return ARPC9775.txt (layout version "0000" in columns 1-4, the PC's file number in
    ''' 9-12, the AR's date ddmmyyyy in 20-27) stamps the PC's file 9775 (OcorrenciaCertidaoAtualizacao) with the AR's
    ''' date, and no other file; a return without the layout version is refused and stamps nothing. The files are plain
    ''' ASCII (no byte-order mark, which the program would read as part of the version).
    ''' </summary>
    <Fact>
    Public Sub AtualizaMovimentosAR()
        Sql("DELETE FROM OcorrenciaCertidaoAtualizacao WHERE nrArquivo BETWEEN 9775 AND 9799")
        Sql("INSERT INTO OcorrenciaCertidaoAtualizacao (nrArquivo, dtGeracao, qtOcorrencias) VALUES (9775, '1997-08-01', 3), (9776, '1997-08-02', 1)")
        File.WriteAllLines(Path.Combine(Pasta, "ARPC9775.txt"), {"0000" & "0000" & "9775" & Space(7) & "15081997"}, Text.Encoding.ASCII)
        File.WriteAllLines(Path.Combine(Pasta, "ARPC9776.txt"), {Space(4) & "0000" & "9776" & Space(7) & "16081997"}, Text.Encoding.ASCII)
        _host.Mensagens.Clear()
        Assert.Equal("1997-08-15", AtualizaMovimentos("9775"))
        Assert.Equal({"Atualização das ocorrências ocorreram com sucesso!"}, _host.Mensagens)
        Assert.IsType(Of DBNull)(Sql("SELECT dtAtualizacaoAR FROM OcorrenciaCertidaoAtualizacao WHERE nrArquivo = 9776"))

        _host.Mensagens.Clear()
        Assert.Equal("", AtualizaMovimentos("9776"))
        Assert.Equal({"Layout incompatível com o Sistema. Não existe versão no arquivo texto!", "Atualização das ocorrências não foram bem sucedidas!"}, _host.Mensagens)
    End Sub

End Class
