Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' 019's Manutenções screens behind the licence check (TorravoPCSessao), opened from mdiPrincipal's menu and driven
''' through their fields (typed and left as Tab leaves them), grids, tab strips and calendar (keys and clicks through the
''' X server, or their cell events), buttons and the program's messages, on the SQL Server replacement. The rows are the
''' test's own: processos and pessoas 9200-9299, área/tipo de ação/assunto/custas/fase/tipo de arquivo 920, município
''' 9200, UF XZ; the shipped ParametroSistema's next processo and ADMIN's pessoa are set for the test and given back.
''' </summary>
Public Class TorravoPCManutencoesTests
    Implements IDisposable

    Private _usuarioPessoas As String = ""
    Private _proximoProcesso As Object

    Public Sub New()
        Prepara()
        TorravoPCSessao.Abre()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modTALMERIA.glbInformouSenha = False
        TorravoPCSessao.Fecha()
        Limpa()
        For Each codigo In _usuarioPessoas.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
            Sql("INSERT INTO PessoaUsuario (cdPessoa, cdUsuario) VALUES (" & codigo & ", 1)")
        Next
        Sql("UPDATE ParametroSistema SET cdProximoProcesso = " & If(IsDBNull(_proximoProcesso), "NULL", CStr(_proximoProcesso)))
    End Sub

    Private Shared Function Abre(menu As String, nome As String) As Object
        TorravoPCSessao.Maximiza()
        Dim opcao As ToolStripMenuItem = CallByName(TorravoPCSessao.Principal, menu, CallType.Get)
        opcao.PerformClick()
        Dim tela As Form = Nothing
        Assert.True(TorravoPCSessao.Espera(Function()
                                               tela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = nome AndAlso f.Visible)
                                               Return tela IsNot Nothing
                                           End Function, 20), nome & ": " & Msgs())
        Foco()
        Return tela
    End Function

    ''' <summary>Gives the main window the X input focus (no window manager runs under Xvfb), so that it is the active form.</summary>
    Private Shared Sub Foco()
        Using p = Process.Start(New ProcessStartInfo("xdotool", "windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64()) With {.UseShellExecute = False})
            TorravoPCSessao.Espera(Function() p.HasExited, 10)
        End Using
        TorravoPCSessao.Espera(Function() Form.ActiveForm IsNot Nothing, 2)
        TorravoPCSessao.Espera(Function() False, 0)
    End Sub

    Private Shared Function Sql(comando As String) As Object
        Dim porta As String = If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        Using c As New SqlConnection("Server=127.0.0.1," & porta & ";Database=PCARCETIL;User ID=sa;Password=x;Pooling=false")
            c.Open()
            Using cmd As New SqlCommand(comando, c)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ''' <summary>The rows of a query, fields joined by "-", rows by "|".</summary>
    Private Shared Function Linhas(comando As String) As String
        Dim porta As String = If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        Dim resultado As New List(Of String)
        Using c As New SqlConnection("Server=127.0.0.1," & porta & ";Database=PCARCETIL;User ID=sa;Password=x;Pooling=false")
            c.Open()
            Using cmd As New SqlCommand(comando, c), leitor = cmd.ExecuteReader()
                While leitor.Read()
                    resultado.Add(String.Join("-", Enumerable.Range(0, leitor.FieldCount).Select(Function(i) Convert.ToString(leitor(i), Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
        End Using
        Return String.Join("|", resultado)
    End Function

    ''' <summary>Types into a field and leaves it as Tab does (its Leave, the next field's Enter).</summary>
    Private Shared Sub Sai(campo As Object, texto As String)
        campo.Focus()
        TorravoPCSessao.Espera(Function() False, 0)
        If texto IsNot Nothing Then campo.Text = texto
        DirectCast(campo, Control).FindForm().SelectNextControl(campo, True, True, True, True)
        TorravoPCSessao.Espera(Function() False, 0)
    End Sub

    ''' <summary>Types into a field through the X server and leaves it with Tab (the field takes the focus as a click gives it).</summary>
    Private Shared Sub Digita(campo As Object, texto As String)
        campo.Focus()
        TorravoPCSessao.Espera(Function() False, 0)
        Escreve(texto)
    End Sub

    ''' <summary>Types each text through the X server and presses Tab after it, as into fields or a grid's cells.</summary>
    Private Shared Sub Escreve(ParamArray textos As String())
        For Each texto In textos
            TorravoPCSessao.XDoTool("type --delay 30 " & texto)
            TorravoPCSessao.XDoTool("key Tab")
        Next
    End Sub

    ''' <summary>Raises a grid's CellValidate as its editing does; False when the form cancels the cell.</summary>
    Private Shared Function Celula(grade As Object, linha As Integer, coluna As Short, valor As String) As Boolean
        Dim argumentos As Object() = {linha, coluna, valor, False}
        GetType(PrilaLio.SUGrid).GetMethod("OnCellValidate", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grade, argumentos)
        TorravoPCSessao.Espera(Function() False, 0)
        Return Not CBool(argumentos(3))
    End Function

    ''' <summary>Raises a grid's RowInsert as its editing does on a new line.</summary>
    Private Shared Sub NovaLinha(grade As Object)
        GetType(PrilaLio.SUGrid).GetMethod("OnRowInsert", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grade, {CInt(grade.Rows) + 1})
        TorravoPCSessao.Espera(Function() False, 0)
    End Sub

    ''' <summary>Puts the focus in a grid, as a click on it does, and starts a new line.</summary>
    Private Shared Sub Grade(grade As Object)
        grade.Focus()
        TorravoPCSessao.Espera(Function() False, 0)
        NovaLinha(grade)
    End Sub

    ''' <summary>Closes a screen without its question about unsaved data.</summary>
    Private Shared Sub Fecha(tela As Object)
        tela.sbbButtonBar.ClosingMessage = False
        DirectCast(tela, Form).Close()
        TorravoPCSessao.Espera(Function() Not DirectCast(tela, Form).Visible, 5)
    End Sub

    Private Shared Sub Botao(tela As Object, nome As String)
        tela.sbbButtonBar.Buttons(nome).Execute()
        TorravoPCSessao.Espera(Function() False, 1)
    End Sub

    ''' <summary>
    ''' Runs an action with the AR integration's replacement (stubs/ARService, 127.0.0.1:8731 as tests/VB/app.config
    ''' names it) listening, started for it unless one already listens: a processo's delete removes its petition there.
    ''' </summary>
    Private Shared Sub ComAR(acao As Action)
        If SubstitutosIntegracoes.Escuta(8731) Then
            acao()
            Return
        End If
        Using substitutos As New SubstitutosIntegracoes
            acao()
        End Using
    End Sub

    Private Shared Function Msgs() As String
        Return String.Join(" | ", TorravoPCSessao.Mensagens)
    End Function

    Private Sub Prepara()
        Limpa()
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (920, 'Area Manutencoes')")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao, pcSucumbencia) VALUES (920, 920, 'Acao Manutencoes', 10)")
        Sql("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto) VALUES (920, 920, 920, 'Assunto Manutencoes')")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9200, 'Prefeitura Manutencoes', 'Prefeitura Manut', 'J', 12345678000195)")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9201, 'Reu Manutencoes', 'Reu Manut', 'F', 11144477735)")
        Sql("INSERT INTO TipoCustas (cdTipoCustas, dsTipoCustas) VALUES (920, 'Custas Manutencoes')")
        Sql("INSERT INTO Fase (cdFase, dsFase) VALUES (920, 'Fase Manutencoes')")
        ' Processo 9201: the client 9200 (autor) against 9201 (réu).
        Sql("INSERT INTO Processo (cdProcesso, cdArea, cdTipoAcao, cdAssunto, inNatureza, inSituacaoProcesso, inTipoProcedimento, dtInclusao, vlCausa, vlSucumbenciaCalculado, vlSucumbenciaRecebido) VALUES (9201, 920, 920, 920, 'J', 'A', 0, '2024-03-01', 100, 0, 0)")
        Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inCliente, inTipoPessoa) VALUES (9201, 9200, 'S', 'S', 1)")
        Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inCliente, inTipoPessoa) VALUES (9201, 9201, 'S', NULL, 2)")
        ' Processo 9202 (from before the system's conversion date): the same client against 9202, a second registration of the réu 9201.
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9202, 'Reu Manutencoes (repetido)', 'Reu Manut 2', 'F', 11144477735)")
        Sql("INSERT INTO Processo (cdProcesso, cdArea, cdTipoAcao, cdAssunto, inNatureza, inSituacaoProcesso, inTipoProcedimento, dtInclusao, vlCausa, vlSucumbenciaCalculado, vlSucumbenciaRecebido) VALUES (9202, 920, 920, 920, 'J', 'A', 0, '2023-03-02', 300, 0, 0)")
        Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inCliente, inTipoPessoa) VALUES (9202, 9200, 'S', 'S', 1)")
        Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inCliente, inTipoPessoa) VALUES (9202, 9202, 'S', NULL, 2)")
        ' 9203: a procurador (lawyer of the prefeitura), the one ADMIN is, with a customized agenda.
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9203, 'Procurador Manutencoes', 'Procurador Manut', 'F', 39053344705)")
        Sql("INSERT INTO Advogado (cdPessoa, nrOAB, sgUF, inProcurador) VALUES (9203, '9203', 'XZ', 'S')")
        Sql("INSERT INTO TipoArquivo (cdArquivo, dsArquivo, dsExtensao) VALUES (920, 'Texto Manut', 'txt')")
        _usuarioPessoas = Linhas("SELECT cdPessoa FROM PessoaUsuario WHERE cdUsuario = 1")
        Sql("DELETE FROM PessoaUsuario WHERE cdUsuario = 1")
        Sql("INSERT INTO PessoaUsuario (cdPessoa, cdUsuario) VALUES (9203, 1)")
        Sql("INSERT INTO AgendaCustomizacao (inAgendaInicio, cdPessoa, qtDiasVerAgenda, inSelecionaAgenda, qtHorasAntecede) VALUES ('N', 9203, 1, 'N', '1900-01-01 01:00:00')")
        Sql("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('XZ', 'UF Manutencoes')")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9200, 'Municipio Manutencoes', 'XZ')")
        ' The next processo code (the shipped customisation's) is this test's first.
        _proximoProcesso = Sql("SELECT cdProximoProcesso FROM ParametroSistema")
        Sql("UPDATE ParametroSistema SET cdProximoProcesso = 9200")
    End Sub

    Private Shared Sub Limpa()
        For Each tabela In {"PessoaProcesso", "Custas", "Andamento", "DocumentoProcesso"}
            Sql("DELETE FROM " & tabela & " WHERE cdProcesso BETWEEN 9200 AND 9299")
        Next
        Sql("DELETE FROM Processo WHERE cdProcesso BETWEEN 9200 AND 9299")
        For Each tabela In {"Endereco", "Advogado", "Pessoa"}
            Sql("DELETE FROM " & tabela & " WHERE cdPessoa BETWEEN 9200 AND 9299")
        Next
        Sql("DELETE FROM ProcessosJuntados WHERE cdProcessoPrincipal BETWEEN 9200 AND 9299 OR cdProcessoJuntado BETWEEN 9200 AND 9299")
        Sql("DELETE FROM Agenda WHERE cdPessoa BETWEEN 9200 AND 9299")
        Sql("DELETE FROM AgendaCustomizacao WHERE cdPessoa BETWEEN 9200 AND 9299")
        Sql("DELETE FROM AgendaAutorizacao WHERE cdPessoaAgenda BETWEEN 9200 AND 9299")
        Sql("DELETE FROM PessoaUsuario WHERE cdPessoa BETWEEN 9200 AND 9299")
        Sql("DELETE FROM TipoArquivo WHERE cdArquivo = 920")
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9200")
        Sql("DELETE FROM UnidadeFederacao WHERE sgUf = 'XZ'")
        Sql("DELETE FROM TipoCustas WHERE cdTipoCustas = 920")
        Sql("DELETE FROM Fase WHERE cdFase = 920")
        Sql("DELETE FROM Assunto WHERE cdArea = 920")
        Sql("DELETE FROM TipoAcao WHERE cdArea = 920")
        Sql("DELETE FROM Area WHERE cdArea = 920")
    End Sub

    <Fact>
    Public Sub Processo()
        Dim tela As Object = Abre("mnuManProcessos", "frmProcesso")

        ' The code typed is the next one free (ParametroSistema), not one above it.
        Sai(tela.mskcdProcesso, "9210")
        Assert.Equal("Número do processo maior que o disponível!", Msgs())
        TorravoPCSessao.Mensagens.Clear()
        Sai(tela.mskcdProcesso, "9200")
        Sai(tela.mskCdArea, "920")
        Sai(tela.mskCdTipoAcao, "920")
        Sai(tela.mskcdAssunto, "920")
        Sai(tela.mskdtInclusao, Format(Today, "dd/MM/yyyy"))
        Sai(tela.mskNrPasta, "12")
        Sai(tela.mskvlCausa, "1500")
        Sai(tela.mskNrDistribuicao, "0009200-11.2024.8.26.0100")
        Digita(tela.mskDtDistribuicao, "05032024")
        Assert.Equal("Assunto Manutencoes", tela.mskcdAssunto.Description)

        ' The people, on the page that its tab shows: the client (autor) and the other party (réu); a person is in one
        ' grid only.
        Dim pessoas As Drawing.Rectangle = tela.tabProcesso.GetTabRect(2)
        TorravoPCSessao.Clica(tela.tabProcesso, New Drawing.Point(pessoas.X + pessoas.Width \ 2, pessoas.Y + pessoas.Height \ 2))
        Assert.Equal(2, CInt(tela.tabProcesso.Tab))
        Grade(tela.trgPessoaClientes)
        Assert.True(Celula(tela.trgPessoaClientes, 1, 1, "9200"))
        Assert.True(Celula(tela.trgPessoaClientes, 1, 3, "1"))
        Assert.True(Celula(tela.trgPessoaClientes, 1, 4, "Sim"))
        Grade(tela.trgPessoaOutras)
        Assert.False(Celula(tela.trgPessoaOutras, 1, 1, "9200"))
        Assert.Equal("Código da pessoa já informado como Cliente!", Msgs())
        Assert.True(Celula(tela.trgPessoaOutras, 1, 1, "9201"))
        Assert.True(Celula(tela.trgPessoaOutras, 1, 3, "2"))
        Assert.True(Celula(tela.trgPessoaOutras, 1, 4, "Sim"))
        TorravoPCSessao.Mensagens.Clear()
        Botao(tela, "Grava")
        Assert.Contains("Código do Processo: 9200!", TorravoPCSessao.Mensagens)
        Assert.Equal(9201, CInt(Sql("SELECT cdProximoProcesso FROM ParametroSistema")))
        ' Saved from the Pessoas page, it is Ativo as the hidden page's Situação says.
        Assert.Equal("03/05/2024 00:00:00-A", Linhas("SELECT dtDistribuicao, inSituacaoProcesso FROM Processo WHERE cdProcesso = 9200"))

        ' Read back by its code.
        Sai(tela.mskcdProcesso, "9200")
        Assert.True("920" = CStr(tela.mskCdArea.Text), Msgs())
        Assert.Equal("Area Manutencoes", tela.mskCdArea.Description)
        Assert.Equal(1, CInt(tela.trgPessoaClientes.Rows))
        Assert.Equal(1, CInt(tela.trgPessoaOutras.Rows))
        Assert.Equal("9200-1-S-S|9201-2-S-", Linhas("SELECT cdPessoa, inTipoPessoa, inPrincipalPessoa, inCliente FROM PessoaProcesso WHERE cdProcesso = 9200 ORDER BY cdPessoa"))

        ' Deleted after the question.
        TorravoPCSessao.Mensagens.Clear()
        ComAR(Sub() Botao(tela, "Exclui"))
        Assert.True(0 = CInt(Sql("SELECT COUNT(*) FROM Processo WHERE cdProcesso = 9200")), Msgs())
        Fecha(tela)
    End Sub

    ''' <summary>Limpa after a processo shown opens Data da Distribuição again with the number: a date clicked into and typed stays.</summary>
    <Fact>
    Public Sub ProcessoLimpaReabreDataDistribuicao()
        Dim tela As Object = Abre("mnuManProcessos", "frmProcesso")
        Digita(tela.mskcdProcesso, "9201")
        Dim limpa As Control = DirectCast(tela.sbbButtonBar, Control).Controls.OfType(Of PrilaLio.SUFocusButton)().First(Function(b) b.AccessibleName = "Limpa")
        TorravoPCSessao.Clica(limpa, New Drawing.Point(limpa.Width \ 2, limpa.Height \ 2))
        Dim data As Control = tela.mskDtDistribuicao.TextBox
        TorravoPCSessao.Clica(data, New Drawing.Point(data.Width \ 2, data.Height \ 2))
        TorravoPCSessao.XDoTool("type 05032024")
        Assert.Equal("05/03/2024", CStr(tela.mskDtDistribuicao.Text))
        Fecha(tela)
    End Sub

    ''' <summary>In the Enter+Tab mode the keypad's Enter (Num Lock on) leaves a field clicked into as Tab does: the
    ''' processo typed into Processo's Código loads.</summary>
    <Fact>
    Public Sub ProcessoEnterComoTab()
        Dim tela As Object = Abre("mnuManProcessos", "frmProcesso")
        Dim codigo As Control = tela.mskcdProcesso.TextBox
        TorravoPCSessao.Clica(codigo, New Drawing.Point(codigo.Width \ 2, codigo.Height \ 2))
        TorravoPCSessao.XDoTool("type --delay 30 9201")
        Try
            TorravoPCSessao.XDoTool("key Num_Lock KP_Enter")
        Finally
            TorravoPCSessao.XDoTool("key Num_Lock")
        End Try
        Assert.Equal(1, CInt(tela.trgPessoaOutras.Rows))
        Fecha(tela)
    End Sub

    ''' <summary>A processo with its réu loads whole on the customisation that a new database ships (read by its check of
    ''' Execução Fiscal).</summary>
    <Fact>
    Public Sub ProcessoCarregaAsPartes()
        ' An órgão and vara with no row of their own (920/1): the processo loads with no message but the warning of the
        ' fields asked for and not filled (no pasta here).
        Sql("UPDATE Processo SET cdOrgao = 920, cdVara = 1 WHERE cdProcesso = 9201")
        Dim tela As Object = Abre("mnuManProcessos", "frmProcesso")
        Digita(tela.mskcdProcesso, "9201")
        Assert.DoesNotContain("Os parametros de customização da Execução Fiscal Judicial não foram encontrados", TorravoPCSessao.Mensagens)
        Assert.True(TorravoPCSessao.Mensagens.Count = 1, Msgs())
        Assert.Equal(1, CInt(tela.trgPessoaOutras.Rows))
        Fecha(tela)
    End Sub

    ''' <summary>Processo's Outras Pessoas with more persons than fit shows its vertical bar, and the mouse wheel scrolls it.</summary>
    <Fact>
    Public Sub ProcessoOutrasPessoasRolamComARoda()
        For pessoa As Integer = 9210 To 9217
            Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica) VALUES (" & pessoa & ", 'Outra " & pessoa & "', 'Outra', 'F')")
            Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inTipoPessoa) VALUES (9201, " & pessoa & ", 'N', 2)")
        Next
        Dim tela As Object = Abre("mnuManProcessos", "frmProcesso")
        Digita(tela.mskcdProcesso, "9201")
        Dim pessoas As Drawing.Rectangle = tela.tabProcesso.GetTabRect(2)
        TorravoPCSessao.Clica(tela.tabProcesso, New Drawing.Point(pessoas.X + pessoas.Width \ 2, pessoas.Y + pessoas.Height \ 2))
        Dim grade As Control = tela.trgPessoaOutras
        TorravoPCSessao.Clica(grade, New Drawing.Point(grade.Width \ 2, grade.Height \ 2))
        TorravoPCSessao.XDoTool("click 5")
        Assert.True(CInt(tela.trgPessoaOutras.TopRow) > 1)
        Fecha(tela)
    End Sub

    <Fact>
    Public Sub Custas()
        Dim tela As Object = Abre("mnuManCustasProcesso", "frmCustasProcesso")
        ' Tab leaves the processo for the grid, whose cells are typed in; Tab from a line's last cell opens the next.
        Digita(tela.mskProcesso, "9201")
        ' The kind of custas is looked up.
        Escreve("919")
        Assert.Equal("Tipo de custas não cadastrada!", Msgs())
        ' The user sees the first line totalled before typing the next.
        Escreve("920", "01032024", "150,25")
        Assert.True(TorravoPCSessao.Espera(Function() CStr(tela.lblTotalCustas.Caption) = "150,25", 5))
        Escreve("920", "02032024", "49,75")
        Assert.Equal("200,00", CStr(tela.lblTotalCustas.Caption))
        Botao(tela, "Grava")
        Assert.Equal("9201-1-150.2500-920-03/01/2024 00:00:00|9201-2-49.7500-920-03/02/2024 00:00:00", Linhas("SELECT * FROM Custas WHERE cdProcesso = 9201 ORDER BY nrSequencia"))

        ' Read back: the total of the processo's custas.
        Sai(tela.mskProcesso, "9201")
        Assert.Equal(2, CInt(tela.trgCustasProcesso.Rows))
        Assert.Equal("200,00", CStr(tela.lblTotalCustas.Caption))
        Botao(tela, "Exclui")
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Custas WHERE cdProcesso = 9201")))
        Fecha(tela)
    End Sub

    <Fact>
    Public Sub Andamento()
        Dim tela As Object = Abre("mnuManAndamento", "frmAndamento")
        Sai(tela.mskProcesso, "9299")
        Assert.Equal("Processo não cadastrado!", Msgs())
        TorravoPCSessao.Mensagens.Clear()
        Sai(tela.mskProcesso, "9201")
        ' The next sequence of the processo comes on entering the field.
        Sai(tela.mskNrSequencia, Nothing)
        Assert.Equal("1", CStr(tela.mskNrSequencia.Text))
        Sai(tela.mskcdFase, "920")
        Assert.Equal("Fase Manutencoes", CStr(tela.mskcdFase.Description))
        Sai(tela.mskDtInicio, "01/03/2024")
        Sai(tela.mskdsFase, "Citacao do reu")
        Botao(tela, "Grava")
        Assert.Equal("", Msgs())
        Assert.Equal("9201-1-920-Citacao do reu", Linhas("SELECT cdProcesso, nrSequencia, cdFase, dsTextoFase FROM Andamento WHERE cdProcesso = 9201"))
        ' The processo takes the phase of its last andamento.
        Assert.Equal(920, CInt(Sql("SELECT cdFase FROM Processo WHERE cdProcesso = 9201")))

        ' Read back by processo and sequence, then deleted.
        Sai(tela.mskProcesso, "9201")
        Sai(tela.mskNrSequencia, "1")
        Assert.Equal("Citacao do reu", CStr(tela.mskdsFase.Text))
        Botao(tela, "Exclui")
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Andamento WHERE cdProcesso = 9201")))
        Assert.True(IsDBNull(Sql("SELECT cdFase FROM Processo WHERE cdProcesso = 9201")))
        Fecha(tela)
    End Sub

    <Fact>
    Public Sub Pessoa()
        Dim tela As Object = Abre("mnuManPessoas", "frmPessoa")
        ' A code nobody has: a new pessoa (mskcdPessoa.Leave), which Grava inserts under that code.
        Sai(tela.mskcdPessoa, "9204")
        Assert.False(CBool(tela.mskcdPessoa.Enabled))
        Sai(tela.msknmPessoa, "Advogada Manutencoes")
        Sai(tela.msknaPessoa, "Advogada Manut")
        Sai(tela.msknrCPF, "52998224725")
        Sai(tela.msksgEstadoNaturalidade, "XZ")
        Sai(tela.msknrOAB, "9204")
        Sai(tela.msksgOAB, "XZ")
        tela.chkProcurador.Value = 1
        ' The address for correspondence, a street out of the registry (no street code: the free-text panel).
        tela.tabPessoa.Tab = 1
        TorravoPCSessao.Espera(Function() False, 0)
        Sai(tela.mskcdMunicipio(0), "9200")
        Sai(tela.mskcdLogradouro(0), "")
        Assert.True(CBool(tela.panLocalExtra(0).Visible))
        Sai(tela.mskdsLogradouroExtra(0), "Rua das Flores")
        Sai(tela.msknrImovelExtra(0), "10")
        Sai(tela.mskdsBairroExtra(0), "Centro")
        Sai(tela.mskcdCep(0), "01001000")
        ' The home address is a copy of it (the control arrays' picCopia_Click and cmdCopiaCorrespondencia_Click).
        tela.tabEndereco.Tab = 1
        TorravoPCSessao.Espera(Function() False, 0)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(tela.picCopia(1), {EventArgs.Empty})
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.True(CBool(tela.panCopiaDados(1).Visible))
        tela.cmdCopiaCorrespondencia(1).PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("Rua das Flores", CStr(tela.mskdsLogradouroExtra(1).Text))
        Assert.Equal("", Msgs())
        Botao(tela, "Grava")
        Assert.Equal("", Msgs())
        Assert.Equal("9204-Advogada Manutencoes-Advogada Manut-52998224725-XZ", Linhas("SELECT cdPessoa, nmPessoa, naPessoa, nrCnpjCpf, sgEstadoNaturalidade FROM Pessoa WHERE cdPessoa = 9204"))
        Assert.Equal("1-9200-S-10-Centro-Rua das Flores-1001000|2-9200-S-10-Centro-Rua das Flores-1001000", Linhas("SELECT inTipoEndereco, cdMunicipio, inLocalExtra, nrImovel, dsBairro, dsLogradouro, cdCep FROM Endereco WHERE cdPessoa = 9204 ORDER BY inTipoEndereco"))
        Assert.Equal("9204-XZ-S", Linhas("SELECT nrOAB, sgUF, inProcurador FROM Advogado WHERE cdPessoa = 9204"))

        ' Read back by its code.
        TorravoPCSessao.Mensagens.Clear()
        Sai(tela.mskcdPessoa, "9204")
        Assert.Equal("Advogada Manutencoes", CStr(tela.msknmPessoa.Text))
        Assert.Equal("9204", CStr(tela.msknrOAB.Text))
        Assert.Equal("9200", CStr(tela.mskcdMunicipio(0).Text))
        Assert.Equal("Rua das Flores", CStr(tela.mskdsLogradouroExtra(0).Text))
        Botao(tela, "Limpa")
        ' Another pessoa with the same OAB number is refused.
        Sai(tela.mskcdPessoa, "9205")
        Sai(tela.msknmPessoa, "Outro Advogado")
        Sai(tela.msknaPessoa, "Outro")
        Sai(tela.msksgEstadoNaturalidade, "XZ")
        Sai(tela.msknrOAB, "9204")
        Sai(tela.msksgOAB, "XZ")
        TorravoPCSessao.Mensagens.Clear()
        Botao(tela, "Grava")
        Assert.Equal("Este número de OAB já pertence a pessoa com o código número 9204!", Msgs())
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Pessoa WHERE cdPessoa = 9205")))
        Botao(tela, "Limpa")
        Sai(tela.mskcdPessoa, "9204")
        TorravoPCSessao.Mensagens.Clear()
        Botao(tela, "Exclui")
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Pessoa WHERE cdPessoa = 9204")) + CInt(Sql("SELECT COUNT(*) FROM Endereco WHERE cdPessoa = 9204")) + CInt(Sql("SELECT COUNT(*) FROM Advogado WHERE cdPessoa = 9204")))
        Fecha(tela)
    End Sub

    ''' <summary>
    ''' Limpa after a refused delete (Alt+E, the focus still in Nome) gives the screen back as it opens: a click on Limpa leaves
    ''' the focus in the field, so the emptied Nome is not checked after it and Código stays open for the next pessoa.
    ''' </summary>
    <Fact>
    Public Sub PessoaLimpaAposExclusaoRecusada()
        Dim tela As Object = Abre("mnuManPessoas", "frmPessoa")
        TorravoPCSessao.XDoTool("type 9201")
        TorravoPCSessao.XDoTool("key Tab")
        Assert.Equal("Reu Manutencoes", CStr(tela.msknmPessoa.Text))
        TorravoPCSessao.XDoTool("key alt+e")
        Assert.Equal("Confirma a exclusão? | Não é permitida a exclusão. Existem processos cadastrados para esta pessoa!", Msgs())
        Dim limpa As Control = DirectCast(tela.sbbButtonBar, Control).Controls.OfType(Of PrilaLio.SUFocusButton)().First(Function(b) b.AccessibleName = "Limpa")
        TorravoPCSessao.Clica(limpa, New Drawing.Point(limpa.Width \ 2, limpa.Height \ 2))
        Assert.True(CBool(tela.mskcdPessoa.Enabled))
        Assert.Same(tela.mskcdPessoa, DirectCast(tela, Form).ActiveControl)
        Fecha(tela)
    End Sub

    ''' <summary>An access key goes to the screen in use: Alt+L on Pessoa, with Processo open behind it, clears Pessoa.</summary>
    <Fact>
    Public Sub TeclaDeAcessoDaTelaEmUso()
        Dim processo As Object = Abre("mnuManProcessos", "frmProcesso")
        Dim tela As Object = Abre("mnuManPessoas", "frmPessoa")
        TorravoPCSessao.XDoTool("type 9201")
        TorravoPCSessao.XDoTool("key Tab")
        Assert.Equal("Reu Manutencoes", CStr(tela.msknmPessoa.Text))
        TorravoPCSessao.XDoTool("key alt+l")
        Assert.Equal("", CStr(tela.msknmPessoa.Text))
        Fecha(tela)
        Fecha(processo)
    End Sub

    ''' <summary>
    ''' The keys act as soon as a message box closes: Exclui refused on the program's own message boxes, answered with
    ''' Enter, and Alt+L clears Pessoa at once.
    ''' </summary>
    <Fact>
    Public Sub TeclaDeAcessoAposMensagem()
        Dim tela As Object = Abre("mnuManPessoas", "frmPessoa")
        TorravoPCSessao.XDoTool("type 9201")
        TorravoPCSessao.XDoTool("key Tab")
        Assert.Equal("Reu Manutencoes", CStr(tela.msknmPessoa.Text))
        TorravoPCSessao.Sessao.Caixas = True
        TorravoPCSessao.Responde("Return", Sub() TorravoPCSessao.XDoTool("key alt+e"))
        Assert.Equal("Confirma a exclusão? | Não é permitida a exclusão. Existem processos cadastrados para esta pessoa!", Msgs())
        ' The main window with the X focus (a box clicked into took it along when it closed), Alt+L.
        Foco()
        TorravoPCSessao.XDoTool("key alt+l")
        Assert.Equal("", CStr(tela.msknmPessoa.Text))
        Fecha(tela)
    End Sub

    ''' <summary>
    ''' The keys act after message boxes in a row, answered as a user does without a window manager: Pessoa's Exclui
    ''' answered with the box given the X focus (none has it once the box closes), the refusal with the main window given
    ''' it again; then a name typed goes into Nome, where the focus was.
    ''' </summary>
    <Fact>
    Public Sub TeclasAposMensagensSeguidas()
        Dim tela As Object = Abre("mnuManPessoas", "frmPessoa")
        TorravoPCSessao.XDoTool("type 9201")
        TorravoPCSessao.XDoTool("key Tab")
        TorravoPCSessao.Sessao.Caixas = True
        Dim janelas As New Queue(Of Form)({Nothing, DirectCast(TorravoPCSessao.Principal, Form)}), caixas As New List(Of Form)
        Dim relogio As New Timer With {.Interval = 200}
        AddHandler relogio.Tick,
            Sub()
                Dim caixa As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not caixas.Contains(f))
                If caixa Is Nothing Then Return
                caixas.Add(caixa)
                Dim janela As Form = If(janelas.Dequeue(), caixa)
                Process.Start(New ProcessStartInfo("xdotool", "sleep 0.5 windowfocus --sync " & janela.Handle.ToInt64() & " key Return") With {.UseShellExecute = False}).Dispose()
            End Sub
        relogio.Start()
        TorravoPCSessao.XDoTool("key alt+e")
        relogio.Dispose()
        Assert.Equal("Confirma a exclusão? | Não é permitida a exclusão. Existem processos cadastrados para esta pessoa!", Msgs())
        TorravoPCSessao.XDoTool("key ctrl+a type Novo")
        Assert.Equal("Novo", CStr(tela.msknmPessoa.Text))
        Fecha(tela)
    End Sub

    <Fact>
    Public Sub AnexaDocumentos()
        Dim pasta As String = IO.Path.Combine(IO.Path.GetTempPath(), "Manutencoes" & Guid.NewGuid().ToString("N").Substring(0, 8))
        IO.Directory.CreateDirectory(pasta)
        Try
            Dim peticao As String = IO.Path.Combine(pasta, "peticao.txt")
            IO.File.WriteAllText(peticao, "Peticao inicial do processo 9201")
            Dim programa As String = IO.Path.Combine(pasta, "programa.exe")
            IO.File.WriteAllText(programa, "MZ")
            Dim tela As Object = Abre("mnuManAnexaDocumentos", "frmAnexaDocumentos")
            Sai(tela.mskProcesso, "9201")
            ' The next sequence of the processo's documents comes on entering the field.
            Sai(tela.msknrSequencia, Nothing)
            Assert.Equal("1", CStr(tela.msknrSequencia.Text))
            ' The kind of file, out of TipoArquivo.
            For i As Integer = 0 To CInt(tela.cmbTpformato.ListCount) - 1
                If CStr(tela.cmbTpformato.List(i)) = "Texto Manut (.txt)" Then tela.cmbTpformato.ListIndex = i
            Next
            Assert.Equal("Texto Manut (.txt)", CStr(tela.cmbTpformato.Text))
            ' Programs are not attached.
            Sai(tela.mskcamArquivo, programa)
            Assert.Equal("Não é permitido anexar arquivos com esta extensão!", Msgs())
            TorravoPCSessao.Mensagens.Clear()
            Sai(tela.mskcamArquivo, peticao)
            Sai(tela.mskdsDocumento, "Peticao inicial")
            Botao(tela, "Grava")
            Assert.Equal("", Msgs())
            Assert.Equal("9201-1-Peticao inicial-920-32", Linhas("SELECT cdProcesso, nrSequencia, dsDocumento, cdArquivo, DATALENGTH(sbDocumento) FROM DocumentoProcesso WHERE cdProcesso = 9201"))
            Assert.Equal("Peticao inicial do processo 9201", Text.Encoding.ASCII.GetString(DirectCast(Sql("SELECT sbDocumento FROM DocumentoProcesso WHERE cdProcesso = 9201"), Byte())))
            Fecha(tela)
        Finally
            IO.Directory.Delete(pasta, True)
        End Try
    End Sub

    <Fact>
    Public Sub Distribuicao()
        Dim tela As Object = Abre("mnuDistribProcessos", "frmDistribuicaoProcessos")
        ' The range of processos is checked.
        Sai(tela.mskcdProcessoInicial, "9201")
        Sai(tela.mskcdProcessoFinal, "9200")
        Assert.Equal("Processo Final não pode ser menor que o Processo Inicial.", Msgs())
        TorravoPCSessao.Mensagens.Clear()
        ' Typed again where the focus is sent back.
        Sai(tela.mskcdProcessoFinal, "9202")
        ' The processos found (with a principal réu and no lawyer yet), all marked.
        tela.sstDistProcessos.Tab = 1
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal(2, CInt(tela.trgProcessosSelecionados.Rows))
        tela.cmdMarcador.PerformClick()
        ' The simulation among the procuradores, then the distribution.
        tela.sstDistProcessos.Tab = 2
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("2", CStr(tela.lblQtdProcessos.Caption))
        Assert.True(CInt(tela.trgSimulacao.Rows) >= 1)
        tela.cmdSimulacao.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        tela.sstDistProcessos.Tab = 3
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal(2, CInt(tela.trgDistribuicao.Rows))
        tela.cmdDistribuir.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal("A distribuição ocorreu com Sucesso!", Msgs())
        ' Each processo has its lawyer now, a procurador.
        Assert.Equal("9201-1|9202-1", Linhas("SELECT PessoaProcesso.cdProcesso, COUNT(*) FROM PessoaProcesso INNER JOIN Advogado ON Advogado.cdPessoa = PessoaProcesso.cdPessoa WHERE inTipoPessoa = 3 AND inProcurador = 'S' AND PessoaProcesso.cdProcesso BETWEEN 9201 AND 9202 GROUP BY PessoaProcesso.cdProcesso ORDER BY PessoaProcesso.cdProcesso"))
        Fecha(tela)
    End Sub

    <Fact>
    Public Sub DistribuicaoReatribuiPelaCargaAtual()
        ' Three procuradores, dealt by code from the highest (the order the last simulation left): 9205, 9204, 9203.
        For Each codigo In {9204, 9205}
            Sql($"INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica) VALUES ({codigo}, 'Procurador {codigo}', 'Procurador {codigo}', 'F')")
            Sql($"INSERT INTO Advogado (cdPessoa, nrOAB, sgUF, inProcurador) VALUES ({codigo}, '{codigo}', 'XZ', 'S')")
        Next
        Dim ordem As Object = Sql("SELECT inUltimoOrder FROM ParametroSistema")
        Sql("UPDATE ParametroSistema SET inUltimoOrder = 2")
        Try
            ' Six processos against 9201, by value from 9211 down, dealt 9205, 9204, 9203 twice; 9203 already takes part
            ' in 9213 and 9204 in 9215, so both go to the least loaded procurador at that moment.
            For codigo As Integer = 9211 To 9216
                Sql($"INSERT INTO Processo (cdProcesso, cdArea, cdTipoAcao, cdAssunto, inNatureza, inSituacaoProcesso, inTipoProcedimento, dtInclusao, vlCausa, vlSucumbenciaCalculado, vlSucumbenciaRecebido) VALUES ({codigo}, 920, 920, 920, 'J', 'A', 0, '2024-03-01', {(9217 - codigo) * 100}, 0, 0)")
                Sql($"INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inCliente, inTipoPessoa) VALUES ({codigo}, 9201, 'S', NULL, 2)")
            Next
            Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inCliente, inTipoPessoa) VALUES (9213, 9203, 'N', NULL, 4)")
            Sql("INSERT INTO PessoaProcesso (cdProcesso, cdPessoa, inPrincipalPessoa, inCliente, inTipoPessoa) VALUES (9215, 9204, 'N', NULL, 4)")
            Dim tela As Object = Abre("mnuDistribProcessos", "frmDistribuicaoProcessos")
            Sai(tela.mskcdProcessoInicial, "9211")
            Sai(tela.mskcdProcessoFinal, "9216")
            tela.sstDistProcessos.Tab = 1
            TorravoPCSessao.Espera(Function() False, 0)
            tela.cmdMarcador.PerformClick()
            tela.sstDistProcessos.Tab = 2
            TorravoPCSessao.Espera(Function() False, 0)
            tela.cmdSimulacao.PerformClick()
            TorravoPCSessao.Espera(Function() False, 0)
            tela.sstDistProcessos.Tab = 3
            TorravoPCSessao.Espera(Function() False, 0)
            tela.cmdDistribuir.PerformClick()
            TorravoPCSessao.Espera(Function() False, 0)
            Assert.Equal("A distribuição ocorreu com Sucesso!", Msgs())
            ' 9213 goes to 9205 (all hold two), which then holds three: 9215 goes to 9203, left with one.
            Assert.Equal("9211-9205|9212-9204|9213-9205|9214-9205|9215-9203|9216-9203", Linhas("SELECT cdProcesso, cdPessoa FROM PessoaProcesso WHERE inTipoPessoa = 3 AND cdProcesso BETWEEN 9211 AND 9216 ORDER BY cdProcesso"))
            Fecha(tela)
        Finally
            Sql("UPDATE ParametroSistema SET inUltimoOrder = " & If(IsDBNull(ordem), "NULL", CStr(ordem)))
        End Try
    End Sub

    <Fact>
    Public Sub JuntadaEJulgamento()
        Dim tela As Object = Abre("mnuJuntadaProcessos", "frmJuntadaProcessos")
        ' Tab leaves the processo for the grid: the kind of joining picked in its list, the date and the processo typed.
        Digita(tela.mskCdProcesso, "9201")
        TorravoPCSessao.XDoTool("key Down Tab")
        Escreve("05032024", "9201")
        ' A processo is not joined to itself.
        Assert.Equal("O processo juntado não pode ser igual ao processo principal.", Msgs())
        TorravoPCSessao.Mensagens.Clear()
        Escreve("9202")
        Botao(tela, "Grava")
        Assert.Equal("", Msgs())
        Assert.Equal("9201-9202-AN-03/05/2024 00:00:00", Linhas("SELECT * FROM ProcessosJuntados WHERE cdProcessoPrincipal = 9201"))
        Fecha(tela)

        ' A processo annexed to another is judged with it: not on its own.
        Dim julgamento As Object = Abre("mnuManJulgamento", "frmJulgamento")
        Sai(julgamento.mskProcesso, "9202")
        Assert.Equal("O processo informado encontra-se anexado ao processo 9201.", Msgs())
        TorravoPCSessao.Mensagens.Clear()
        Sai(julgamento.mskProcesso, "9201")
        julgamento.cmbJulgamento.ListIndex = 2
        julgamento.cmbSituacao.ListIndex = 1
        Botao(julgamento, "Grava")
        Assert.Equal("", Msgs())
        Assert.Equal("9201-2-B|9202-2-B", Linhas("SELECT cdProcesso, cdJulgamento, inSituacaoProcesso FROM Processo WHERE cdProcesso IN (9201, 9202) ORDER BY cdProcesso"))
        Fecha(julgamento)
    End Sub

    <Fact>
    Public Sub SubstituicaoPessoas()
        Dim tela As Object = Abre("mnuSubstituicaoPessoas", "frmSubstituicaoPessoas")
        ' A CPF typed for the code (more than 7 digits) brings the one pessoa that has it.
        Sai(tela.mskCdPessoaSai, "39053344705")
        Assert.Equal("", Msgs())
        Assert.Equal({"9203", "Procurador Manut"}, {CStr(tela.mskCdPessoaSai.Text), CStr(tela.mskCdPessoaSai.Description)})
        ' The second registration of the réu (9202) leaves; its processo passes to 9201 (typed again where the focus is
        ' sent back: leaving for the other field would refuse the pair there too, back and forth).
        Sai(tela.mskCdPessoaSai, "9202")
        Sai(tela.mskCdPessoaFica, "9202")
        Assert.Equal("A pessoa que fica não pode ser igual à pessoa que sai.", Msgs())
        TorravoPCSessao.Mensagens.Clear()
        Sai(tela.mskCdPessoaFica, "9201")
        Botao(tela, "Grava")
        Assert.Equal("Substituição de Pessoas efetuada com sucesso.", TorravoPCSessao.Mensagens.Last())
        Assert.Equal("9202-9200-1|9202-9201-2", Linhas("SELECT cdProcesso, cdPessoa, inTipoPessoa FROM PessoaProcesso WHERE cdProcesso = 9202 ORDER BY cdPessoa"))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Pessoa WHERE cdPessoa = 9202")))
        Fecha(tela)
    End Sub

    <Fact>
    Public Sub Agenda()
        Dim tela As Object = Abre("mnuManAgenda", "frmAgenda")
        Assert.Equal("9203", CStr(tela.mskcdPessoa.Text))
        ' Another pessoa's agenda needs her authorization.
        Sai(tela.mskcdPessoa, "9200")
        Assert.Equal("Você não está autorizado a ver a agenda desta pessoa!", Msgs())
        TorravoPCSessao.Mensagens.Clear()
        ' A double click on a day of the calendar opens a new compromisso; two are added.
        Dim calendario As Control = tela.Calendario
        TorravoPCSessao.Clica(calendario, New Drawing.Point(calendario.Width \ 2, calendario.Height * 2 \ 3), 2)
        Assert.True(CBool(tela.fraNovoCompromisso.Visible))
        Dim dia As Date = tela.Calendario.Value
        Sai(tela.mskhrAgenda, "0930")
        Sai(tela.mskdsCompromisso, "Audiencia do processo")
        tela.cmdGrava.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        ' The list's hours, as its grid draws them (column 3): the two cells differ as their hours do.
        Dim grade As PrilaLio.SUGrid = tela.trgAgenda
        Dim horas As New Dictionary(Of Integer, Drawing.Rectangle)
        Dim desenho As PrilaLio.SUGrid.CellDrawEventHandler = Sub(linha, coluna, x, y, w, h, contexto) If coluna = 3 Then horas(linha) = New Drawing.Rectangle(CInt(x / 15), CInt(y / 15), CInt(w / 15), CInt(h / 15))
        AddHandler grade.CellDraw, desenho
        Sai(tela.mskhrAgenda, "1400")
        Sai(tela.mskdsCompromisso, "Prazo de recurso")
        tela.cmdGrava.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        RemoveHandler grade.CellDraw, desenho
        Assert.Equal("", Msgs())
        Assert.Equal(String.Format("{0:MM/dd/yyyy} 09:30:00-Audiencia do processo-2-N|{0:MM/dd/yyyy} 14:00:00-Prazo de recurso-2-N", dia), Linhas("SELECT dtCompromisso, dsCompromisso, inTipoCompromisso, inBaixado FROM Agenda WHERE cdPessoa = 9203 ORDER BY dtCompromisso"))
        Assert.Equal(2, CInt(tela.trgAgenda.Rows))
        Dim lista As Control = grade.Controls.Find("picGrid", True).Single()
        Assert.NotEqual(TorravoPCSessao.Pixels(lista, horas(1)), TorravoPCSessao.Pixels(lista, horas(2)))
        ' One at midnight is in its day's list too.
        Sai(tela.mskhrAgenda, "0000")
        Sai(tela.mskdsCompromisso, "Despacho")
        tela.cmdGrava.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.Equal(String.Format("{0:MM/dd/yyyy} 00:00:00", dia), Linhas("SELECT dtCompromisso FROM Agenda WHERE cdPessoa = 9203 AND dsCompromisso = 'Despacho'"))
        Assert.Equal(3, CInt(tela.trgAgenda.Rows))
        tela.cmdCancela.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)

        ' Deleted by batch: all the compromissos shown.
        Botao(tela, "Exclui")
        Dim exclusao As Object = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.GetType().Name = "frmAgendaExclusao")
        exclusao.optTipoExclusao(1).Value = True
        exclusao.cmdOK.PerformClick()
        TorravoPCSessao.Espera(Function() False, 0)
        Assert.StartsWith("M0002 - Atenção! Este procedimento implicará na exclusão de todos os compromissos que estão sendo apresentados na tela", Msgs())
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM Agenda WHERE cdPessoa = 9203")))

        ' 9200's agenda open to 9203 (Customização da Agenda): pessoa 0 lists every agenda 9203 may see, and a day
        ' clicked on the calendar shows that day's compromissos only, not 9203's own of another day.
        Sql("INSERT INTO AgendaAutorizacao (cdPessoaAgenda, cdPessoaAutorizada, inManutencao) VALUES (9200, 9203, 'S')")
        Dim codigo As Integer = CInt(Sql("SELECT COALESCE(MAX(cdAgenda), 0) FROM Agenda"))
        Sql(String.Format("INSERT INTO Agenda (cdAgenda, dtCompromisso, dsCompromisso, cdPessoa, inTipoCompromisso, inBaixado) VALUES ({0}, '{1:yyyy-MM-dd} 10:00:00', 'Pericia', 9200, '2', 'N')", codigo + 1, dia))
        Sql(String.Format("INSERT INTO Agenda (cdAgenda, dtCompromisso, dsCompromisso, cdPessoa, inTipoCompromisso, inBaixado) VALUES ({0}, '{1:yyyy-MM-dd} 10:00:00', 'Prazo do dia seguinte', 9203, '2', 'N')", codigo + 2, dia.AddDays(1)))
        Sai(tela.mskcdPessoa, "0")
        Assert.Equal("Todas as pessoas autorizadas", CStr(tela.lblnaPessoa.Caption))
        TorravoPCSessao.Clica(calendario, New Drawing.Point(calendario.Width \ 2, calendario.Height * 2 \ 3))
        Assert.True(TorravoPCSessao.Espera(Function() CDate(tela.Calendario.Value).Date = dia.Date, 5))
        Assert.Equal(1, CInt(tela.trgAgenda.Rows))
        Fecha(tela)
    End Sub

End Class
