Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' The Relatórios of 019's main window behind the licence check (TorravoPCSessao), on rows the test saves (codes
''' 9300-9399, TorravoPCApoioConsultas): each report, with filters that take the test's rows, writes its spreadsheet
''' through LannoLia's supXLS* (EPPlus: the host without a desktop, as on this machine), and the rows are read back.
''' </summary>
Public Class TorravoPCRelatoriosTests
    Implements IDisposable

    Private ReadOnly _host As HostDosTestes

    Public Sub New()
        TorravoPCApoioConsultas.Prepara()
        _host = AbreSessao()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TorravoPCSessao.Fecha()
        TorravoPCApoioConsultas.Limpa()
    End Sub

    ''' <summary>Prints the report of the screen (its button bar's Imprime) and returns the rows of its spreadsheet.</summary>
    Private Function Imprime(tela As Object) As List(Of String())
        Dim antes As Integer = _host.Mensagens.Count
        modSUEXCEL.glbNomeDoArquivo = ""
        _host.Desktop = False
        Try
            tela.sbbButtonBar.Buttons("Imprime").Execute()
            TorravoPCSessao.Espera(Function() False, 0)
        Finally
            _host.Desktop = True
        End Try
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.True(IO.File.Exists(modSUEXCEL.glbNomeDoArquivo), "no spreadsheet: " & modSUEXCEL.glbNomeDoArquivo)
        Return Planilha(modSUEXCEL.glbNomeDoArquivo)
    End Function

    ''' <summary>The row of the spreadsheet that holds the text in one of its cells.</summary>
    Private Shared Function Linha(linhas As List(Of String()), texto As String) As String()
        Dim achada = linhas.FirstOrDefault(Function(l) l.Any(Function(t) t.Trim() = texto))
        Assert.True(achada IsNot Nothing, texto & " not in: " & String.Join(" / ", linhas.Select(Function(l) String.Join(";", l))))
        Return achada
    End Function

    <Fact>
    Public Sub RelacaoDeProcessos()
        Dim tela As Object = AbreTela("mnuRelProcessos", "frmRelacaoProcessos")
        tela.optIntervaloDtProc(1).Value = True
        tela.mskCdProcInicial.Text = "9301"
        tela.mskCdProcFinal.Text = "9302"
        Dim linhas = Imprime(tela)
        ' By default the principal defendant of each processo is listed, under its area, kind of action and subject.
        Assert.Equal({"9301", "009301-93.1993.8.26.0100", "05/03/1993", "05/03/1993", "P9301", "", "Bruno Réu 93"}, Linha(linhas, "9301"))
        Assert.Equal({"9302", "009302-93.1993.8.26.0100", "10/03/1993", "10/03/1993", "P9302", "", "Bruno Réu 93"}, Linha(linhas, "9302"))
        Linha(linhas, "Assunto........: 9302  -  ISS 93")
        Assert.Equal("2", Linha(linhas, "TOTAL:")(1))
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
        tela.mskcdProcessoInicial.Text = "9304"
        tela.mskcdProcessoFinal.Text = "9305"
        tela.sbbButtonBar.Buttons("Imprime").Execute()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Não há processos com os filtros selecionados!", Msgs(antes))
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

End Class
