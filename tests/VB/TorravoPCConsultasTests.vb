Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports LannoLia
Imports OfficeOpenXml
Imports Xunit

''' <summary>
''' What the Consultas, Relatórios and Gráficos tests share: the rows they save (processos, pessoas and their
''' tables, codes 9300-9399, inclusion dates in March 1993 so that no other test's rows fall in their periods),
''' the program's screens opened through mdiPrincipal's menu, and the spreadsheets they write.
''' </summary>
Friend Module TorravoPCApoioConsultas

    Public Const PERIODO_INICIO As String = "01/03/1993"
    Public Const PERIODO_FIM As String = "31/03/1993"

    ''' <summary>
    ''' The session's host, that also keeps the program's error reports (supTrataErro) among the messages instead of
    ''' showing the error window.
    ''' </summary>
    Public Class HostDosTestes
        Inherits TorravoPCSessao.Host

        Public Overrides Function supTrataErro(parErr As Object) As Boolean
            Mensagens.Add("ERRO: " & CStr(parErr.Description))
            Return False
        End Function
    End Class

    ''' <summary>Opens the session (TorravoPCSessao.Abre) and puts HostDosTestes in place of its host.</summary>
    Public Function AbreSessao() As HostDosTestes
        TorravoPCSessao.Abre()
        Dim host As New HostDosTestes With {.Pasta = TorravoPCSessao.Sessao.Pasta}
        host.Mensagens.AddRange(TorravoPCSessao.Sessao.Mensagens)
        TorravoPCSessao.Sessao = host
        modTALMERIA.supConfiguraTALMERIA(host)
        Return host
    End Function

    Private Function Conexao() As SqlConnection
        Dim porta As String = If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        Dim c As New SqlConnection("Server=127.0.0.1," & porta & ";Database=PCARCETIL;User ID=sa;Password=x;Pooling=false")
        c.Open()
        Return c
    End Function

    ''' <summary>Runs a statement on the program's database; @p0, @p1 ... take the values.</summary>
    Public Function Sql(comando As String, ParamArray valores As Object()) As Object
        Using c = Conexao()
            Using cmd As New SqlCommand(comando, c)
                For i As Integer = 0 To valores.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
                Next
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' The customisation (ParametroSistema) before a test changes it, to put back with RestauraParametroSistema; where
    ''' there is no row, an empty one is made for the test to change (and removed afterwards).
    ''' </summary>
    Public Function GuardaParametroSistema() As Dictionary(Of String, Object)
        Dim antes As New Dictionary(Of String, Object)
        Using c = Conexao(), cmd As New SqlCommand("SELECT * FROM ParametroSistema", c), leitor = cmd.ExecuteReader()
            If leitor.Read() Then
                For i = 0 To leitor.FieldCount - 1
                    antes(leitor.GetName(i)) = If(leitor.IsDBNull(i), Nothing, leitor.GetValue(i))
                Next
            End If
        End Using
        If antes.Count = 0 Then Sql("INSERT INTO ParametroSistema (inRetornoAR) VALUES ('N')")
        Return antes
    End Function

    Public Sub RestauraParametroSistema(antes As Dictionary(Of String, Object))
        If antes.Count = 0 Then
            Sql("DELETE FROM ParametroSistema")
        Else
            Dim nomes = antes.Keys.ToList()
            Sql("UPDATE ParametroSistema SET " & String.Join(", ", nomes.Select(Function(n, i) $"{n} = @p{i}")), nomes.Select(Function(n) antes(n)).ToArray())
        End If
    End Sub

    ''' <summary>Removes the rows of the tests (codes 9300-9399).</summary>
    Public Sub Limpa()
        For Each comando In {"DELETE FROM InconsistenciaIntegracaoSAJ WHERE cdProcesso BETWEEN 9300 AND 9399",
                             "DELETE FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO WHERE ID_CERTIDAO_DIVIDA_ATIVA IN (SELECT ID FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1993 AND NUMERO BETWEEN 9300 AND 9399)",
                             "DELETE FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1993 AND NUMERO BETWEEN 9300 AND 9399",
                             "DELETE FROM TributoDebito WHERE dtAnoCertidao = 1993 AND nrCertidao BETWEEN 9300 AND 9399",
                             "DELETE FROM DebitoCertidao WHERE dtAnoCertidao = 1993 AND nrCertidao BETWEEN 9300 AND 9399",
                             "DELETE FROM Certidao WHERE dtAnoCertidao = 1993 AND nrCertidao BETWEEN 9300 AND 9399",
                             "DELETE FROM ProcessosFavoritos WHERE cdProcesso BETWEEN 9300 AND 9399",
                             "DELETE FROM DocumentoProcesso WHERE cdProcesso BETWEEN 9300 AND 9399",
                             "DELETE FROM Agenda WHERE cdAgenda BETWEEN 9300 AND 9399",
                             "DELETE FROM AgendaCustomizacao WHERE cdPessoa BETWEEN 9300 AND 9399",
                             "DELETE FROM PessoaUsuario WHERE cdPessoa BETWEEN 9300 AND 9399",
                             "DELETE FROM Custas WHERE cdProcesso BETWEEN 9300 AND 9399",
                             "DELETE FROM Andamento WHERE cdProcesso BETWEEN 9300 AND 9399",
                             "DELETE FROM PessoaProcesso WHERE cdProcesso BETWEEN 9300 AND 9399",
                             "DELETE FROM Processo WHERE cdProcesso BETWEEN 9300 AND 9399",
                             "DELETE FROM Envio WHERE cdEnvio BETWEEN 9300 AND 9399",
                             "DELETE FROM Advogado WHERE cdPessoa BETWEEN 9300 AND 9399",
                             "DELETE FROM Endereco WHERE cdPessoa BETWEEN 9300 AND 9399",
                             "DELETE FROM Pessoa WHERE cdPessoa BETWEEN 9300 AND 9399",
                             "DELETE FROM Assunto WHERE cdArea BETWEEN 9300 AND 9399",
                             "DELETE FROM TipoAcao WHERE cdArea BETWEEN 9300 AND 9399",
                             "DELETE FROM Area WHERE cdArea BETWEEN 9300 AND 9399",
                             "DELETE FROM Vara WHERE cdOrgao BETWEEN 9300 AND 9399",
                             "DELETE FROM Orgao WHERE cdOrgao BETWEEN 9300 AND 9399",
                             "DELETE FROM Fase WHERE cdFase BETWEEN 9300 AND 9399",
                             "DELETE FROM TipoCustas WHERE cdTipoCustas BETWEEN 9300 AND 9399"}
            Sql(comando)
        Next
    End Sub

    ''' <summary>
    ''' Saves the rows the screens read: two areas, their kinds of action and subjects, a court with its vara, a
    ''' phase, a kind of cost, three pessoas (author, defendant, the prosecutor's lawyer), processos 9301 and 9302
    ''' (area 9301) and 9303 (area 9302) with their parties, andamentos and custas, and processo 9304 of nobody.
    ''' </summary>
    Public Sub Prepara()
        Limpa()
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (9301, 'Tributária 93'), (9302, 'Cível 93')")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao, pcSucumbencia) VALUES (9301, 9301, 'Execução Fiscal 93', 10), (9302, 9302, 'Cobrança 93', 20)")
        Sql("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto) VALUES (9301, 9301, 9301, 'IPTU 93'), (9301, 9301, 9302, 'ISS 93'), (9302, 9302, 9301, 'Contrato 93')")
        Sql("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia) VALUES (9301, 'Foro 93', 1)")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara) VALUES (9301, 9301, 'Vara 93')")
        Sql("INSERT INTO Fase (cdFase, dsFase) VALUES (9301, 'Citação 93')")
        Sql("INSERT INTO TipoCustas (cdTipoCustas, dsTipoCustas) VALUES (9301, 'Diligência 93')")
        For Each p In {New With {.Cd = 9301, .Nome = "Ana Autora 93"}, New With {.Cd = 9302, .Nome = "Bruno Réu 93"}, New With {.Cd = 9303, .Nome = "Carla Procuradora 93"}}
            Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (@p0, @p1, @p1, 'F', @p2)", p.Cd, p.Nome, 11122233300.0 + p.Cd)
        Next
        Sql("INSERT INTO Advogado (cdPessoa, nrOAB, sgUF, inProcurador) VALUES (9303, '9303', 'SP', 'S')")
        Dim processos = {New With {.Cd = 9301, .Area = 9301, .Tipo = 9301, .Assunto = 9301, .Dia = 5, .Causa = 1000D, .Calc = 100D, .Rec = 50D},
                         New With {.Cd = 9302, .Area = 9301, .Tipo = 9301, .Assunto = 9302, .Dia = 10, .Causa = 2000D, .Calc = 200D, .Rec = 150D},
                         New With {.Cd = 9303, .Area = 9302, .Tipo = 9302, .Assunto = 9301, .Dia = 15, .Causa = 4000D, .Calc = 800D, .Rec = 400D},
                         New With {.Cd = 9304, .Area = 9302, .Tipo = 9302, .Assunto = 9301, .Dia = 20, .Causa = 500D, .Calc = 100D, .Rec = 0D}}
        For Each p In processos
            Sql("INSERT INTO Processo (cdProcesso, cdOrgao, cdVara, nrDistribuicao, inNatureza, dtInclusao, dtDistribuicao, inSituacaoProcesso, " &
                "vlSucumbenciaCalculado, vlSucumbenciaRecebido, inTipoProcedimento, vlCausa, cdFase, cdArea, cdTipoAcao, cdAssunto, nrPasta, " &
                "dsObservacao, cdJulgamento, inProbabilidadePerda) VALUES (@p0, 9301, 9301, @p1, 'J', @p2, @p2, 'A', @p3, @p4, 3, @p5, 9301, @p6, @p7, @p8, @p9, @p10, 2, 0)",
                p.Cd, "00" & p.Cd & "-93.1993.8.26.0100", New Date(1993, 3, p.Dia), p.Calc, p.Rec, p.Causa, p.Area, p.Tipo, p.Assunto, "P" & p.Cd, "Observação do processo " & p.Cd)
        Next
        For Each cd In {9301, 9302, 9303}
            Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inCliente, inTipoPessoa) VALUES (@p0, 9301, 'S', 'S', 1), (@p0, 9302, 'S', NULL, 2), (@p0, 9303, 'S', 'S', 3)", cd)
            Sql("INSERT INTO Andamento (cdProcesso, nrSequencia, cdFase, dtInicioFase, dtTerminoFase, qtPrazoFase, dsTextoFase, dtUltimoMovimento) " &
                "VALUES (@p0, 1, 9301, @p1, @p1, 15, @p2, @p1)", cd, New Date(1993, 3, 25), "Andamento do processo " & cd)
            Sql("INSERT INTO Custas (cdProcesso, nrSequencia, vlDasCustas, cdTipoCustas, dtTipoCustas) VALUES (@p0, 1, @p1, 9301, @p2)", cd, cd - 9290D, New Date(1993, 3, 26))
        Next
    End Sub

    ''' <summary>Opens a screen through its item of mdiPrincipal's menu, as the user does; returns it once it shows.</summary>
    Public Function AbreTela(menu As String, nome As String) As Object
        Dim opcao As ToolStripMenuItem = Membro(TorravoPCSessao.Principal, menu)
        opcao.PerformClick()
        Dim tela As Form = Nothing
        Assert.True(TorravoPCSessao.Espera(Function()
                                               tela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = nome AndAlso f.Visible)
                                               Return tela IsNot Nothing
                                           End Function, 20), nome & ": " & Msgs())
        Return tela
    End Function

    ''' <summary>The messages the program gave since the count was taken.</summary>
    Public Function Msgs(Optional desde As Integer = 0) As String
        Return String.Join(" | ", TorravoPCSessao.Mensagens.Skip(desde))
    End Function

    ''' <summary>A private field or property of one of the program's objects.</summary>
    Public Function Membro(objeto As Object, nome As String) As Object
        Dim tipo As Type = objeto.GetType()
        Do While tipo IsNot Nothing
            Dim campo = tipo.GetField(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If campo IsNot Nothing Then Return campo.GetValue(objeto)
            Dim propriedade = tipo.GetProperty(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
            If propriedade IsNot Nothing Then Return propriedade.GetValue(objeto)
            tipo = tipo.BaseType
        Loop
        Throw New MissingMemberException(objeto.GetType().Name, nome)
    End Function

    ''' <summary>The texts of the cells of a spreadsheet's first sheet, row by row (empty rows left out).</summary>
    Public Function Planilha(arquivo As String) As List(Of String())
        Dim linhas As New List(Of String())
        Using pacote As New ExcelPackage(New FileInfo(arquivo))
            Dim folha As ExcelWorksheet = pacote.Workbook.Worksheets(1)
            If folha.Dimension Is Nothing Then Return linhas
            For l As Integer = 1 To folha.Dimension.End.Row
                Dim linha As New List(Of String)
                For c As Integer = 1 To folha.Dimension.End.Column
                    Dim celula = folha.Cells(l, c)
                    ' Dates as Excel shows the program's "DD/MM/YYYY" (EPPlus's own rendering takes only "dd/MM/yyyy").
                    If TypeOf celula.Value Is Double AndAlso celula.Style.Numberformat.Format.StartsWith("DD/MM/YYYY") Then
                        linha.Add(Date.FromOADate(CDbl(celula.Value)).ToString("dd/MM/yyyy"))
                    Else
                        linha.Add(celula.Text)
                    End If
                Next
                If linha.Any(Function(t) t <> "") Then linhas.Add(linha.ToArray())
            Next
        End Using
        Return linhas
    End Function

    ''' <summary>
    ''' Fills a field and moves on to the next, as the user does (the field's Leave checks it); the main window gets the X
    ''' input focus first (no window manager runs under Xvfb), so that the screen is the active form.
    ''' </summary>
    Public Sub Digita(tela As Form, campo As Object, texto As String, proximo As Control)
        Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", "windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64()) With {.UseShellExecute = False})
            TorravoPCSessao.Espera(Function() p.HasExited, 10)
        End Using
        tela.Activate()
        campo.Text = texto
        campo.Focus()
        TorravoPCSessao.Espera(Function() CBool(campo.ContainsFocus), 2)
        proximo.Focus()
        TorravoPCSessao.Espera(Function() proximo.Focused, 2)
    End Sub

    ''' <summary>
    ''' Answers LannoLia's formatting window while a document is emitted: its configuration sends the output to the file
    ''' given only (as the window offers it; with none, as the program gives it), and the window is closed when the
    ''' document is done (or after 10 s).
    ''' </summary>
    Public Function FormataParaArquivo(arquivo As String) As Timer
        Dim relogio As New Timer With {.Interval = 100}
        Dim vezes As Integer = 0
        AddHandler relogio.Tick, Sub()
                                     Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.GetType().Name = "frmImpressaoFormatacaoDocumento" AndAlso x.Visible)
                                     vezes = If(f Is Nothing, 0, vezes + 1)
                                     If f Is Nothing Then Return
                                     Dim confirma = DirectCast(Membro(f, "cmdConfirma"), Button)
                                     If vezes > 100 Then
                                         f.Close()
                                     ElseIf confirma.Visible Then
                                         If arquivo IsNot Nothing Then
                                             Membro(f, "chkDestinoVideo").Value = 0
                                             Membro(f, "chkDestinoArquivo").Value = 1
                                             Membro(f, "msknmArquivoSaida").Text = arquivo
                                         End If
                                         If Form.ActiveForm IsNot f Then
                                             Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", "windowfocus --sync " & f.Handle.ToInt64()) With {.UseShellExecute = False})
                                                 p.WaitForExit(5000)
                                             End Using
                                         End If
                                         confirma.Focus()
                                         Application.DoEvents()
                                         confirma.PerformClick()
                                     ElseIf CStr(Membro(f, "cmdCancelaProcesso").Caption) = "&Fecha" AndAlso CStr(f.Tag) = "ESCONDER" Then
                                         DirectCast(Membro(f, "cmdCancelaProcesso"), Button).PerformClick()
                                     End If
                                 End Sub
        relogio.Start()
        Return relogio
    End Function

    ''' <summary>
    ''' Clicks a control through the X server, as the user's mouse does (its window gets the input focus first, once X shows
    ''' a window just opened: X refuses the focus before).
    ''' </summary>
    Public Sub ClicaX(c As Control)
        Dim p As System.Drawing.Point = c.PointToScreen(New System.Drawing.Point(c.Width \ 2, c.Height \ 2))
        Using x = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("sh", $"-c ""for i in $(seq 25); do xdotool windowfocus --sync {c.FindForm().Handle.ToInt64()} 2>/dev/null && break; sleep 0.2; done; xdotool mousemove {p.X} {p.Y} click 1""") With {.UseShellExecute = False})
            TorravoPCSessao.Espera(Function() x.HasExited, 10)
        End Using
        TorravoPCSessao.Espera(Function() False, 0)
    End Sub

    ''' <summary>
    ''' Prints a screen's spreadsheet report on the desktop, with the printer set up as README's "Start the programs" says:
    ''' Imprime, then in the report's settings (frmConfiguracoesRelatorioXLS) the output (0 vídeo, 1 impressora, 2 arquivo),
    ''' the express generation (EPPlus; Excel without it) where the output offers it, and OK.
    ''' </summary>
    Public Sub ImprimePlanilha(tela As Object, saida As Integer, expressa As Boolean)
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick, Sub()
                                     Dim d As Object = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.GetType().Name = "frmConfiguracoesRelatorioXLS" AndAlso f.Visible)
                                     If d Is Nothing Then Return
                                     relogio.Stop()
                                     ClicaX(d.optSaida(saida))
                                     If d.chkGeracaoAlternativa.Enabled AndAlso CBool(d.chkGeracaoAlternativa.Checked) <> expressa Then ClicaX(d.chkGeracaoAlternativa)
                                     ClicaX(d.cmdOK)
                                 End Sub
        relogio.Start()
        Try
            tela.sbbButtonBar.Buttons("Imprime").Execute()
            TorravoPCSessao.Espera(Function() False, 0)
        Finally
            relogio.Dispose()
        End Try
    End Sub

End Module

''' <summary>
''' The Consultas of 019's main window behind the licence check (TorravoPCSessao), on rows the test saves (codes
''' 9300-9399): Consulta de Processos (and its Documentos Anexados), Compromissos and Consulta CDA, each with a
''' filter that finds two rows and one that finds none.
''' </summary>
Public Class TorravoPCConsultasTests
    Implements IDisposable

    Public Sub New()
        TorravoPCApoioConsultas.Prepara()
        AbreSessao()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TorravoPCSessao.Fecha()
        TorravoPCApoioConsultas.Limpa()
    End Sub

    ''' <summary>Raises a button of a screen's button bar (SUButtonBar), as a click on it does.</summary>
    Private Shared Sub Botao(tela As Object, nome As String)
        tela.sbbButtonBar.Buttons(nome).Execute()
        TorravoPCSessao.Espera(Function() False, 0)
    End Sub

    <Fact>
    Public Sub ConsultaDeProcessos()
        TorravoPCSessao.Maximiza()
        Dim tela As Object = AbreTela("mnuConProcesso", "frmConsultaProcessos")
        Dim antes As Integer = TorravoPCSessao.Mensagens.Count

        ' A start code above the end code is refused, and nothing is consulted.
        tela.mskcdProcessoInicial.Text = "9302"
        tela.mskcdProcessoFinal.Text = "9301"
        tela.cmdC.PerformClick()
        Assert.Equal("Processo inicial não pode ser maior que processo final!", Msgs(antes))
        Assert.True(tela.picArgumentos.Visible)

        ' Processos 9301 to 9302, consulted from the strip's second tab, Consulta (its captions in a row on top): both
        ' are found; the first shows with its tabs, then the next one.
        antes = TorravoPCSessao.Mensagens.Count
        tela.mskcdProcessoInicial.Text = "9301"
        tela.mskcdProcessoFinal.Text = "9302"
        Dim tiras As Control = tela.picTabs
        TorravoPCSessao.Clica(tiras, New System.Drawing.Point(tiras.Width * 3 \ 4, 13))
        Assert.True(TorravoPCSessao.Pixels(tiras, New System.Drawing.Rectangle(tiras.Width \ 2 + 10, 8, tiras.Width \ 2 - 20, 12)).Distinct().Count() > 2)
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.Equal("2", CStr(tela.lblTotalProcessos.Caption))
        Assert.Equal("3.000,00", CStr(tela.lblTotalVlCausa.Caption))
        Assert.Equal("9301", CStr(tela.lblCdProcesso.Caption))
        Assert.Equal("Tributária 93", CStr(tela.lblDsArea.Caption))
        Assert.Equal("IPTU 93", CStr(tela.lblDsAssunto.Caption))
        tela.cmdP.PerformClick()
        Assert.True(tela.picPessoas.Visible)
        Assert.Equal(2, CInt(tela.trgPessoaClientes.Rows))
        Assert.Equal("Bruno Réu 93", CStr(Membro(tela, "locPessoaOutras")(1).naPessoa))
        tela.cmdU.PerformClick()
        Assert.True(tela.picCustas.Visible)
        Assert.Equal("11,00", CStr(tela.lblTotalCustas.Caption))
        tela.cmdN.PerformClick()
        Assert.True(tela.picAndamentos.Visible)
        Assert.Equal("Citação 93", CStr(tela.lblFaseAndamento.Caption))
        tela.cmdProcessoPosterior.Focus()
        tela.cmdProcessoPosterior.PerformClick()
        Assert.Equal("9302", CStr(tela.lblCdProcesso.Caption))
        Assert.Equal("ISS 93", CStr(tela.lblDsAssunto.Caption))

        ' The shown processo becomes a favourite of the user; Favoritos consults the user's favourites.
        tela.chkProcessosFavoritos.Value = 1
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM ProcessosFavoritos WHERE cdUsuario = 1 AND cdProcesso = 9302")))
        Botao(tela, "Favoritos")
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.Equal(CStr(Sql("SELECT COUNT(*) FROM ProcessosFavoritos WHERE cdUsuario = 1")), CStr(tela.lblTotalProcessos.Caption))
        Assert.Equal(1, CInt(tela.chkProcessosFavoritos.Value))

        ' The print writes the shown processo's record to a spreadsheet; a cost of no value (a second one of 9302) is
        ' left out of the totals.
        Sql("INSERT INTO Custas (cdProcesso, nrSequencia, vlDasCustas, cdTipoCustas, dtTipoCustas) VALUES (9302, 2, NULL, 9301, @p0)", New Date(1993, 3, 27))
        ImprimePlanilha(tela, 2, True)
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Dim linhas = Planilha(modSUEXCEL.glbNomeDoArquivo)
        Assert.Equal("Prontuário do Processo", linhas(0)(0))
        Assert.Contains(linhas, Function(l) l.Contains("9302"))
        Assert.Contains(linhas, Function(l) l.Any(Function(t) t.Contains("Bruno Réu 93")))
        Assert.Contains(linhas, Function(l) l(0).StartsWith("Total das Custas:") AndAlso l(4).Contains("12,00"))

        ' Processos 9305 to 9306: none; the program says so and goes back to the arguments.
        Botao(tela, "Limpa")
        tela.mskcdProcessoInicial.Text = "9305"
        tela.mskcdProcessoFinal.Text = "9306"
        tela.cmdC.PerformClick()
        Assert.Equal("Não existe consulta para argumentos informados!", Msgs(antes))
        Assert.True(tela.picArgumentos.Visible)
    End Sub

    ''' <summary>A CPF typed for the pessoa (more than 7 digits) brings the one pessoa that has it.</summary>
    <Fact>
    Public Sub ConsultaDeProcessosPorCPF()
        Dim tela As Object = AbreTela("mnuConProcesso", "frmConsultaProcessos")
        TorravoPCSessao.XDoTool("windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64())
        Dim antes As Integer = TorravoPCSessao.Mensagens.Count
        DirectCast(tela.mskCdPessoa, Control).Select()
        TorravoPCSessao.Espera(Function() CBool(tela.mskCdPessoa.ContainsFocus), 1)
        tela.mskCdPessoa.Text = "11122242602"
        DirectCast(tela.mskNrDistribuicao, Control).Select()
        TorravoPCSessao.Espera(Function() CStr(tela.lblNmPessoa.Caption) <> "" OrElse Msgs(antes) <> "", 5)
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.Equal("9302|Bruno Réu 93", CStr(tela.mskCdPessoa.Text) & "|" & CStr(tela.lblNmPessoa.Caption))
    End Sub

    <Fact>
    Public Sub ConsultaDeCompromissos()
        ' The user ADMIN (1) is the pessoa 9301 for the time of the test, its diary shows five days.
        Dim anterior As Object = Sql("SELECT cdPessoa FROM PessoaUsuario WHERE cdUsuario = 1")
        Sql("DELETE FROM PessoaUsuario WHERE cdUsuario = 1")
        Try
            Sql("INSERT INTO PessoaUsuario (cdPessoa, cdUsuario) VALUES (9301, 1)")
            Sql("INSERT INTO AgendaCustomizacao (inAgendaInicio, cdPessoa, qtDiasVerAgenda, inSelecionaAgenda, qtHorasAntecede) VALUES ('N', 9301, 5, 'P', @p0)", New Date(1900, 1, 1, 1, 0, 0))
            For Each a In {New With {.Cd = 9301, .Dia = 1, .Ds = "Audiência 93", .Baixado = "N"}, New With {.Cd = 9302, .Dia = 2, .Ds = "Prazo 93", .Baixado = "N"},
                           New With {.Cd = 9303, .Dia = 1, .Ds = "Baixado 93", .Baixado = "S"}, New With {.Cd = 9304, .Dia = 10, .Ds = "Longe 93", .Baixado = "N"}}
                Sql("INSERT INTO Agenda (cdAgenda, dtCompromisso, dsCompromisso, cdPessoa, inTipoCompromisso, cdProcesso, inBaixado) VALUES (@p0, @p1, @p2, 9301, 'P', 9301, @p3)",
                    a.Cd, Today.AddDays(a.Dia).AddHours(10), a.Ds, a.Baixado)
            Next

            ' The two open appointments of the next five days show, under the pessoa's line.
            Dim tela As Object = AbreTela("mnuConCompromissos", "frmConsCompromissos")
            TorravoPCSessao.Espera(Function() False, 0)
            Dim agenda As Object = Membro(tela, "locAgenda")
            Assert.Equal(3, CInt(tela.trgAgenda.Rows))
            Assert.Equal("Pessoa", CStr(agenda(1).tpfetch))
            Assert.Equal({"Audiência 93", "Prazo 93"}, {CStr(agenda(2).dsCompromisso), CStr(agenda(3).dsCompromisso)})
            Assert.Equal(Today.AddDays(1).ToString("dd/MM/yyyy"), CStr(agenda(2).dtCompromisso))

            ' Once they are done, Atualiza finds none: only the empty row.
            Sql("UPDATE Agenda SET inBaixado = 'S' WHERE cdAgenda BETWEEN 9301 AND 9304")
            tela.cmdAtualiza_Click()
            Assert.Equal(1, CInt(tela.trgAgenda.Rows))
            Assert.Null(CStr(Membro(tela, "locAgenda")(1).tpfetch))

            ' Without the diary's customization the program refuses, and closes the window.
            Dim antes As Integer = TorravoPCSessao.Mensagens.Count
            Sql("DELETE FROM AgendaCustomizacao WHERE cdPessoa = 9301")
            tela.cmdAtualiza_Click()
            TorravoPCSessao.Espera(Function() False, 0)
            Assert.StartsWith("Para se ter acesso a esta função, é necessário que a Agenda do usuário logado Ana Autora 93 seja customizada.", Msgs(antes))
            Assert.False(CBool(tela.Visible))
        Finally
            Sql("DELETE FROM PessoaUsuario WHERE cdUsuario = 1")
            If anterior IsNot Nothing Then Sql("INSERT INTO PessoaUsuario (cdPessoa, cdUsuario) VALUES (@p0, 1)", anterior)
        End Try
    End Sub

    <Fact>
    Public Sub DocumentosAnexados()
        For Each d In {New With {.Seq = 1, .Ds = "Petição inicial 93"}, New With {.Seq = 2, .Ds = "Certidão 93"}}
            Sql("INSERT INTO DocumentoProcesso (cdProcesso, nrSequencia, dsDocumento, sbDocumento, dtGravaDoc, cdTipoDocumento) VALUES (9301, @p0, @p1, @p2, @p3, 1)",
                d.Seq, d.Ds, New Byte() {37, 80, 68, 70}, New Date(1993, 3, 27))
        Next
        Dim tela As Object = AbreTela("mnuConProcesso", "frmConsultaProcessos")
        tela.mskcdProcessoInicial.Text = "9301"
        tela.mskcdProcessoFinal.Text = "9302"
        tela.cmdC.PerformClick()
        Assert.Equal("9301", CStr(tela.lblCdProcesso.Caption))
        Assert.True(CBool(tela.picDocAnexado.Enabled))

        ' The documents of processo 9301 list in the modal window, each as a PDF with its description.
        Dim documentos As Object = Nothing
        Dim linhas As Integer = 0
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick, Sub()
                                     Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = "frmConsultaDocAnexado" AndAlso x.Visible)
                                     If f Is Nothing Then Return
                                     relogio.Stop()
                                     documentos = Membro(f, "locDocumentos")
                                     linhas = CInt(CallByName(Membro(f, "trgSeqDocumentos"), "Rows", CallType.Get))
                                     f.Close()
                                 End Sub
        relogio.Start()
        Try
            tela.GetType().GetMethod("picDocAnexado_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tela, Nothing)
        Finally
            relogio.Stop()
            relogio.Dispose()
        End Try
        Assert.Equal(2, linhas)
        Assert.Equal({"Petição inicial 93", "Certidão 93"}, {CStr(documentos(1).dsDocumento), CStr(documentos(2).dsDocumento)})
        Assert.Equal("PDF (.pdf)", CStr(documentos(2).dsArquivo))

        ' Processo 9302 has none: its documents can't be opened.
        tela.cmdProcessoPosterior.Focus()
        tela.cmdProcessoPosterior.PerformClick()
        Assert.Equal("9302", CStr(tela.lblCdProcesso.Caption))
        Assert.False(CBool(tela.picDocAnexado.Enabled))
    End Sub

    <Fact>
    Public Sub ConsultaDeCDAs()
        ' CDAs 1993/9301 (linked to processo 9301) and 1993/9302, of two debtors, saved as the import saves them.
        For Each c In {New With {.Nr = 9301, .Nome = "Ana Autora 93", .Valor = 150D}, New With {.Nr = 9302, .Nome = "Bruno Réu 93", .Valor = 250D}}
            Dim xml = $"<CDAe Id=""{c.Nr}""><DataGeracao>1993-03-01T00:00:00</DataGeracao><Ano>1993</Ano><Numero>{c.Nr}</Numero><Situacao>0</Situacao>" &
                      "<Dados><Versao Numero=""1""><DataAtualizacao>1993-03-01T00:00:00</DataAtualizacao><AnoProcesso>0</AnoProcesso><NumeroProcesso>0</NumeroProcesso>" &
                      $"<PartePassiva><Pessoa><Tipo>F</Tipo><CpfCnpj><Cpf>{11122233300L + c.Nr}</Cpf></CpfCnpj><NomeRazaoSocial>{c.Nome}</NomeRazaoSocial></Pessoa></PartePassiva>" &
                      "</Versao></Dados></CDAe>"
            Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, XML_CDA, VALOR_TOTAL, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, NR_VERSAO, INTEGRADO, TIPO_CADASTRO, NUMERO_CADASTRO) " &
                "VALUES (1993, @p0, @p1, @p2, '1993-03-01', '1993-03-01', 1, 1, 1, 1, @p0)", c.Nr, xml, c.Valor)
        Next
        Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) SELECT ID, 9301 FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1993 AND NUMERO = 9301")

        ' Certidões 1993/9301 to 1993/9302: both, with their debtors, count and total.
        Dim tela As Object = AbreTela("mnuConsultaCDA", "frmConsultaCDA")
        Dim antes As Integer = TorravoPCSessao.Mensagens.Count
        tela.mskdtAnoInicial.Text = "1993"
        tela.msknrCertidaoInicial.Text = "9301"
        tela.mskdtAnoFinal.Text = "1993"
        tela.msknrCertidaoFinal.Text = "9302"
        Botao(tela, "Consulta")
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Dim dados = DirectCast(Membro(tela, "_gridDataCDA"), clsGridData).Dados
        Dim nomes As New List(Of String)
        dados.MoveFirst()
        While Not dados.EOF
            nomes.Add(dados.FieldByName("NUMERO").AsInteger & " " & dados.FieldByName("NOME").AsString)
            dados.MoveNext()
        End While
        Assert.Equal({"9301 Ana Autora 93", "9302 Bruno Réu 93"}, nomes.OrderBy(Function(n) n))
        Assert.Equal("2", CStr(tela.mskqtdCDA.Text).Trim())
        Assert.Equal("400,00", CStr(tela.mskvlTotalCDA.Text).Trim())

        ' Excluding needs a certidão chosen; the one linked to processo 9301 is refused, and stays.
        Botao(tela, "Exclui")
        Assert.Equal("Selecione pelo menos uma Certidão de Dívida Ativa.", Msgs(antes))
        antes = TorravoPCSessao.Mensagens.Count
        dados.MoveFirst()
        While Not dados.EOF
            dados.FieldByName("SELECIONADO").Value = (dados.FieldByName("NUMERO").AsInteger = 9301)
            dados.MoveNext()
        End While
        Botao(tela, "Exclui")
        Assert.Equal("Não foi possível excluir a Certidão de Dívida Ativa 1993/9301 pois a mesma está vinculada ao Processo 9301.", Msgs(antes))
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 1993 AND NUMERO = 9301")))

        ' Certidões 1993/9303 to 1993/9304: none; the program says so.
        antes = TorravoPCSessao.Mensagens.Count
        tela.msknrCertidaoInicial.Text = "9303"
        tela.msknrCertidaoFinal.Text = "9304"
        Botao(tela, "Consulta")
        Assert.Equal("Não há dados a serem consultados.", Msgs(antes))
    End Sub

    ''' <summary>
    ''' Consulta CDA's list: each certidão's Situação shows its picture whole, and a click on the X of two certidões marks
    ''' those two.
    ''' </summary>
    <Fact>
    Public Sub ConsultaCDAMarcaPorCliques()
        For Each numero In {9301, 9302, 9303}
            Sql("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, XML_CDA, VALOR_TOTAL, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, NR_VERSAO, INTEGRADO, TIPO_CADASTRO, NUMERO_CADASTRO) " &
                "VALUES (1993, @p0, '<CDAe/>', 100, '1993-03-01', '1993-03-01', 1, 1, 1, 1, @p0)", numero)
        Next
        TorravoPCSessao.Maximiza()
        Dim tela As Object = AbreTela("mnuConsultaCDA", "frmConsultaCDA")
        tela.mskdtAnoInicial.Text = "1993"
        tela.msknrCertidaoInicial.Text = "9301"
        tela.mskdtAnoFinal.Text = "1993"
        tela.msknrCertidaoFinal.Text = "9303"
        Dim grade As PrilaLio.SUGrid = tela.tgrSelecaoCDA
        Dim celulas As New Dictionary(Of String, System.Drawing.Rectangle)
        Dim situacao As System.Drawing.Image = Nothing
        Dim desenho As PrilaLio.SUGrid.CellDrawEventHandler = Sub(linha, coluna, x, y, w, h, contexto) celulas(linha & "," & coluna) = New System.Drawing.Rectangle(CInt(x / 15), CInt(y / 15), CInt(w / 15), CInt(h / 15))
        Dim figura As PrilaLio.SUGrid.FetchPictureEventHandler = Sub(linha As Integer, coluna As Short, ByRef imagem As System.Drawing.Image) If linha = 1 AndAlso coluna = 3 Then situacao = imagem
        AddHandler grade.CellDraw, desenho
        AddHandler grade.FetchPicture, figura
        Botao(tela, "Consulta")
        RemoveHandler grade.CellDraw, desenho
        RemoveHandler grade.FetchPicture, figura
        Dim lista As Control = grade.Controls.Find("picGrid", True).Single()
        Dim centro = Function(celula As String) New System.Drawing.Point(celulas(celula).X + celulas(celula).Width \ 2, celulas(celula).Y + celulas(celula).Height \ 2)
        Using imagem As New System.Drawing.Bitmap(situacao)
            ' The picture is a blank placeholder: the cell shows through it as at its edge, with no black square.
            Assert.Equal(0, imagem.GetPixel(imagem.Width \ 2, imagem.Height \ 2).A)
            Assert.Equal(TorravoPCSessao.Pixels(lista, New System.Drawing.Rectangle(celulas("1,3").X + 2, celulas("1,3").Y + 2, 1, 1))(0), TorravoPCSessao.Pixels(lista, New System.Drawing.Rectangle(centro("1,3"), New System.Drawing.Size(1, 1)))(0))
        End Using

        TorravoPCSessao.Clica(lista, centro("1,1"))
        TorravoPCSessao.Clica(lista, centro("3,1"))
        Dim dados = DirectCast(Membro(tela, "_gridDataCDA"), clsGridData).Dados
        Dim marcadas As New List(Of Integer)
        dados.MoveFirst()
        While Not dados.EOF
            If dados.FieldByName("SELECIONADO").AsBoolean Then marcadas.Add(dados.FieldByName("NUMERO").AsInteger)
            dados.MoveNext()
        End While
        Assert.Equal({9301, 9303}, marcadas)
    End Sub

    ''' <summary>
    ''' Consulta Erros de Integração: the columns past the list's right edge are reached with its horizontal scroll bar, and
    ''' a click on XML Retorno saves the SAJ's answer where the save dialog says (Enter).
    ''' </summary>
    <Fact>
    Public Sub ConsultaErrosAteXMLRetorno()
        Sql("INSERT INTO InconsistenciaIntegracaoSAJ (cdProcesso, cdEnvio, cdErro, dsMensagem, dsFaseIntegracao, XML_DADOS_ENVIO, XML_DADOS_RETORNO) VALUES (9301, 9301, 1, 'CPF do réu inválido', 'Pet. Inicial', '<Peticao/>', '<Resposta/>')")
        TorravoPCSessao.Maximiza()
        Dim tela As Object = AbreTela("mnuConsultaErrosIntegracao", "frmErroIntegraSAJ")
        tela.mskcdProcessoInicial.Text = "9301"
        tela.mskcdProcessoFinal.Text = "9301"
        Dim grade As PrilaLio.SUGrid = tela.trgProcessos
        Dim retorno As System.Drawing.Rectangle
        Dim desenho As PrilaLio.SUGrid.CellDrawEventHandler = Sub(linha, coluna, x, y, w, h, contexto) If linha = 1 AndAlso coluna = 10 Then retorno = New System.Drawing.Rectangle(CInt(x / 15), CInt(y / 15), CInt(w / 15), CInt(h / 15))
        AddHandler grade.CellDraw, desenho
        Dim processos As System.Drawing.Rectangle = tela.tabDados.GetTabRect(1)
        TorravoPCSessao.Clica(tela.tabDados, New System.Drawing.Point(processos.X + processos.Width \ 2, processos.Y + processos.Height \ 2))
        RemoveHandler grade.CellDraw, desenho
        Assert.Equal(1, CInt(grade.Rows))

        ' The scroll bar's right arrow, clicked until the column shows whole.
        Dim lista As Control = grade.Controls.Find("picGrid", True).Single()
        Dim barra As Control = grade.Controls.Find("scrHorizontal", True).Single()
        For vez As Integer = 1 To 10
            If lista.Left + retorno.Right <= lista.Parent.Width OrElse Not barra.Visible Then Exit For
            TorravoPCSessao.Clica(barra, New System.Drawing.Point(barra.Width - 8, barra.Height \ 2))
        Next
        Assert.True(lista.Left + retorno.Right <= lista.Parent.Width, "XML Retorno fora da lista")

        Dim arquivo As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), "9301_RET.xml")
        File.Delete(arquivo)
        Try
            TorravoPCSessao.Sessao.Resposta = vbNo
            Dim antes As Integer = TorravoPCSessao.Mensagens.Count
            TorravoPCSessao.Responde("Return", Sub() TorravoPCSessao.Clica(lista, New System.Drawing.Point(retorno.X + retorno.Width \ 2, retorno.Y + retorno.Height \ 2)))
            Assert.Equal("Arquivo salvo!" & Environment.NewLine & "Deseja visualizar o arquivo agora?", Msgs(antes))
            Assert.Equal("Resposta", System.Xml.Linq.XElement.Load(arquivo).Name.LocalName)
        Finally
            File.Delete(arquivo)
        End Try
    End Sub

    <Fact>
    Public Sub ModuloConsulta()
        ' The button bar's "Módulo Consulta", from the program's folder as the program starts: the module named by
        ' ARCETIL.INI (the stand-in stubs/Consulta/CONSULTA.EXE) is started for the user of the session.
        Dim pasta As String = Path.GetDirectoryName(Application.ExecutablePath)
        Dim modulo As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(TorravoPCConsultasTests).Assembly.Location), "..", "..", "..", "..", "stubs", "Consulta"))
        Dim arquivos As String() = {Path.Combine(pasta, "ARCETIL.INI"), Path.Combine(pasta, "CONSULTA.LOG"), Path.Combine(pasta, "CONSULTA.EXE")}
        Dim atual As String = Environment.CurrentDirectory
        File.WriteAllLines(arquivos(0), {"[EXECUTAVEL]", "PATH=" & modulo})
        Environment.CurrentDirectory = pasta
        Try
            Botao(TorravoPCSessao.Principal, "GOVBR AR - Módulo Consulta")
            Assert.Equal({"ADMIN"}, File.ReadAllLines(arquivos(1)))

            ' A copy of the module in the program's own folder is refused, and nothing is started.
            File.Copy(Path.Combine(modulo, "CONSULTA.EXE"), arquivos(2))
            Dim antes As Integer = TorravoPCSessao.Mensagens.Count
            Botao(TorravoPCSessao.Principal, "GOVBR AR - Módulo Consulta")
            Assert.StartsWith("Acesso negado!", Msgs(antes))
            Assert.Single(File.ReadAllLines(arquivos(1)))
        Finally
            Environment.CurrentDirectory = atual
            For Each arquivo In arquivos
                File.Delete(arquivo)
            Next
        End Try
    End Sub

End Class
