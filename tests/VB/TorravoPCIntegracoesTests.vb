Imports System.Data.SqlClient
Imports System.Diagnostics
Imports System.IO
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Windows.Forms
Imports System.Xml.Linq
Imports LannoLia
Imports Xunit

''' <summary>
''' The replacement of the AR integration service that 019's integration screens reach (stubs/ARService), on the port
''' of the program's settings (127.0.0.1:8731), with a data folder of its own. The tests stop and start it again, so
''' they run it themselves.
''' </summary>
Public Class SubstitutosIntegracoes
    Implements IDisposable

    Public Shared ReadOnly Raiz As String = Path.GetFullPath(Path.Combine(Path.GetDirectoryName(GetType(SubstitutosIntegracoes).Assembly.Location), "..", "..", "..", ".."))
    Public ReadOnly PastaAR As String = Pasta("AR")
    Private ReadOnly Servidores As New Dictionary(Of Integer, Process)

    Public Sub New()
        IniciaAR()
    End Sub

    Private Shared Function Pasta(nome As String) As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "TorravoPCIntegracoes" & nome & Guid.NewGuid().ToString("N").Substring(0, 8))).FullName
    End Function

    Public Sub IniciaAR()
        Inicia(8731, "stubs/ARService/bin/Debug/ARService.exe", PastaAR)
    End Sub

    Public Sub ParaAR()
        Para(8731)
    End Sub

    Public ReadOnly PastaSAJ As String = Pasta("SAJ")

    ''' <summary>The SAJ replacement (stubs/SAJService), on the port of the tests' ParametroSAJ.dsUrlSAJ (8732).</summary>
    Public Sub IniciaSAJ()
        Inicia(8732, "stubs/SAJService/bin/Debug/SAJService.exe", PastaSAJ)
    End Sub

    Public Sub ParaSAJ()
        Para(8732)
    End Sub

    Public ReadOnly PastaTJ As String = Pasta("TJ")

    ''' <summary>The TJ's MNI replacement (stubs/TJService), on the port of the app.config's TJE endpoint (8733).</summary>
    Public Sub IniciaTJ()
        Inicia(8733, "stubs/TJService/bin/Debug/TJService.exe", PastaTJ)
    End Sub

    Public Sub ParaTJ()
        Para(8733)
    End Sub

    Public ReadOnly PastaCustas As String = Pasta("Custas")

    ''' <summary>The TJ's custas e taxas replacement (stubs/TJCustas/Servidor), on the port of the tests' ParametroSistema.nmLink (8734).</summary>
    Public Sub IniciaCustas()
        Inicia(8734, "stubs/TJCustas/Servidor/bin/Debug/TJCustas.exe", PastaCustas)
    End Sub

    Public Sub ParaCustas()
        Para(8734)
    End Sub

    Public ReadOnly PastaGD As String = Pasta("GD")

    ''' <summary>The GD replacement (stubs/GDService), on the port of the tests' ServidorGD and ServidorAuth (8735).</summary>
    Public Sub IniciaGD()
        Inicia(8735, "stubs/GDService/bin/Debug/GDService.exe", PastaGD)
    End Sub

    Public Sub ParaGD()
        Para(8735)
    End Sub

    Public Shared Function Escuta(porta As Integer) As Boolean
        Try
            Using cliente As New TcpClient("127.0.0.1", porta)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    Private Sub Inicia(porta As Integer, exe As String, dados As String)
        Servidores(porta) = Servidor(porta, exe, dados)
    End Sub

    ''' <summary>Starts a replacement (exe under the project's folder) on the port, with its data folder; once it listens.</summary>
    Public Shared Function Servidor(porta As Integer, exe As String, dados As String) As Process
        If Escuta(porta) Then Throw New InvalidOperationException($"A porta {porta} já está em uso: {exe} não pode ser iniciado.")
        Dim processo As New Process With {.StartInfo = New ProcessStartInfo("mono", $"""{Path.Combine(Raiz, exe)}"" {porta} ""{dados}""") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}}
        ' What the server writes goes to a log beside its data, so that a full pipe never stops it.
        Dim log = Path.Combine(dados, "servidor.log"), trava As New Object
        Dim escreve As DataReceivedEventHandler = Sub(o, e)
                                                     If e.Data IsNot Nothing Then
                                                         SyncLock trava
                                                             File.AppendAllText(log, e.Data & vbLf)
                                                         End SyncLock
                                                     End If
                                                 End Sub
        AddHandler processo.OutputDataReceived, escreve
        AddHandler processo.ErrorDataReceived, escreve
        processo.Start()
        processo.BeginOutputReadLine()
        processo.BeginErrorReadLine()
        Dim fim = Now.AddSeconds(30)
        Do Until Escuta(porta)
            If processo.HasExited OrElse Now > fim Then Throw New InvalidOperationException(exe & " não escuta na porta " & porta)
            Threading.Thread.Sleep(100)
        Loop
        Return processo
    End Function

    Private Sub Para(porta As Integer)
        Dim processo As Process = Nothing
        If Not Servidores.TryGetValue(porta, processo) Then Return
        If Not processo.HasExited Then
            processo.Kill()
            processo.WaitForExit(10000)
        End If
        Servidores.Remove(porta)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each porta In Servidores.Keys.ToList()
            Para(porta)
        Next
        For Each dados In {PastaAR, PastaSAJ, PastaTJ, PastaCustas, PastaGD}
            Try
                Directory.Delete(dados, True)
            Catch
            End Try
        Next
    End Sub
End Class

''' <summary>
''' 019's Integrações menu behind the licence check (TorravoPCSessao): the AR integration through the AR replacement.
''' Codes 9400-9599 (940-959 where a screen's field holds three digits).
''' </summary>
Public Class TorravoPCIntegracoesTests
    Implements IDisposable, IClassFixture(Of SubstitutosIntegracoes)

    Private ReadOnly Substitutos As SubstitutosIntegracoes
    Private ParametrosAntes As Dictionary(Of String, Object)

    Public Sub New(substitutos As SubstitutosIntegracoes)
        Me.Substitutos = substitutos
        TorravoPCSessao.Abre()
        LimpaLinhas()
        Referencias()
        Configura()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            LimpaLinhas()
            Restaura()
        Finally
            TorravoPCSessao.Fecha()
        End Try
    End Sub

#Region "Telas"

    Private Const Todos As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly

    ''' <summary>A control, field or property of one of the program's forms (Friend and Private ones too).</summary>
    Private Shared Function Membro(alvo As Object, nome As String) As Object
        Dim tipo As Type = alvo.GetType()
        Do While tipo IsNot Nothing
            Dim propriedade = tipo.GetProperty(nome, Todos)
            If propriedade IsNot Nothing Then Return propriedade.GetValue(alvo)
            Dim campo = tipo.GetField(nome, Todos)
            If campo IsNot Nothing Then Return campo.GetValue(alvo)
            tipo = tipo.BaseType
        Loop
        Throw New MissingMemberException(alvo.GetType().Name, nome)
    End Function

    ''' <summary>Runs a method of one of the program's forms (its event handlers are Private).</summary>
    Private Shared Function Invoca(alvo As Object, nome As String, ParamArray argumentos As Object()) As Object
        Dim tipo As Type = alvo.GetType()
        Do While tipo IsNot Nothing
            Dim metodo = tipo.GetMethods(Todos).FirstOrDefault(Function(m) m.Name = nome AndAlso m.GetParameters().Length = argumentos.Length)
            If metodo IsNot Nothing Then Return metodo.Invoke(alvo, argumentos)
            tipo = tipo.BaseType
        Loop
        Throw New MissingMethodException(alvo.GetType().Name, nome)
    End Function

    ''' <summary>The visible form of that type, once it shows (within 20 s).</summary>
    Private Shared Function Tela(nome As String) As Form
        Dim achada As Form = Nothing
        Assert.True(TorravoPCSessao.Espera(Function()
                                               achada = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.GetType().Name = nome AndAlso f.Visible)
                                               Return achada IsNot Nothing
                                           End Function, 20), nome & ": " & String.Join(" | ", TorravoPCSessao.Mensagens))
        Return achada
    End Function

    ''' <summary>Opens a screen through its item of mdiPrincipal's menu.</summary>
    Private Shared Function AbreMenu(menu As String, nome As String) As Form
        DirectCast(Membro(TorravoPCSessao.Principal, menu), ToolStripMenuItem).PerformClick()
        Return Tela(nome)
    End Function

    ''' <summary>Clicks the button of a screen's button bar with that text, as the mouse does.</summary>
    Private Shared Sub Clica(tela As Form, botao As String, Optional barra As String = "sbbButtonBar")
        Dim b = DirectCast(Membro(tela, barra), PrilaLio.SUButtonBar)
        Assert.True(b.ButtonEnabled(botao), tela.Name & ": " & botao & " desabilitado")
        tela.Activate()
        Foca(tela)
        b.Focus()
        Application.DoEvents()
        b.ButtonExecute(botao)
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Gives a modal screen shown from a timer the X input focus, as a click on it does (no window manager runs under
    ''' Xvfb): the screens check the active form, and Mono closes no form while another modal one is active.
    ''' </summary>
    Private Shared Sub Foca(tela As Form)
        If Form.ActiveForm Is tela OrElse Not tela.Modal Then Return
        TorravoPCSessao.XDoTool("windowfocus --sync " & tela.Handle.ToInt64())
        TorravoPCSessao.Espera(Function() Form.ActiveForm Is tela, 2)
    End Sub

    Private ReadOnly Falhas As New List(Of Exception)

    ''' <summary>
    ''' A modal screen blocks the call that shows it: when the form of that type shows, acao runs on it from the
    ''' message loop, and then the form is closed (unless acao closed it). Failures are kept in Falhas.
    ''' </summary>
    Private Sub AoAbrir(nome As String, acao As Action(Of Form))
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick, Sub()
                                     Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.GetType().Name = nome AndAlso x.Visible)
                                     If f Is Nothing Then Return
                                     relogio.Stop()
                                     relogio.Dispose()
                                     Try
                                         acao(f)
                                     Catch ex As Exception
                                         Falhas.Add(ex)
                                     End Try
                                     If Not f.IsDisposed AndAlso f.Visible Then f.Close()
                                 End Sub
        relogio.Start()
    End Sub

    Private Sub SemFalhas()
        Assert.True(Falhas.Count = 0, String.Join(vbLf & vbLf, Falhas))
    End Sub

    ''' <summary>The rows of a screen's clsGridData (LannoLia), field by field.</summary>
    ''' <summary>Ticks every row of a grid, as the user ticks each row's check box.</summary>
    Private Shared Sub MarcaTodas(grade As clsGridData)
        grade.Dados.MoveFirst()
        While Not grade.Dados.EOF
            grade.Dados.FieldByName("SELECIONADO").AsBoolean = True
            grade.Dados.MoveNext()
        End While
    End Sub

    Private Shared Function LinhasGrade(grade As Object, ParamArray campos As String()) As List(Of Dictionary(Of String, Object))
        Dim lista As New List(Of Dictionary(Of String, Object))
        Dim dados = DirectCast(grade, clsGridData).Dados
        dados.MoveFirst()
        While Not dados.EOF
            lista.Add(campos.ToDictionary(Function(c) c, Function(c) dados.FieldByName(c).Value))
            dados.MoveNext()
        End While
        Return lista
    End Function

#End Region

#Region "Banco"

    Private Shared Function Conexao() As SqlConnection
        Dim porta As String = If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        Dim c As New SqlConnection($"Server=127.0.0.1,{porta};Database=PCARCETIL;User Id=sa;Password=;")
        c.Open()
        Return c
    End Function

    Private Shared Function Comando(c As SqlConnection, sql As String, valores As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, c)
        For i = 0 To valores.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Private Shared Sub Executa(sql As String, ParamArray valores As Object())
        Using c = Conexao(), cmd = Comando(c, sql, valores)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Shared Function Valor(sql As String, ParamArray valores As Object()) As Object
        Using c = Conexao(), cmd = Comando(c, sql, valores)
            Dim v = cmd.ExecuteScalar()
            Return If(TypeOf v Is DBNull, Nothing, v)
        End Using
    End Function

    Private Shared Function Linhas(sql As String, ParamArray valores As Object()) As List(Of Dictionary(Of String, Object))
        Dim lista As New List(Of Dictionary(Of String, Object))
        Using c = Conexao(), cmd = Comando(c, sql, valores), leitor = cmd.ExecuteReader()
            While leitor.Read()
                Dim linha As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                For i = 0 To leitor.FieldCount - 1
                    linha(leitor.GetName(i)) = If(leitor.IsDBNull(i), Nothing, leitor.GetValue(i))
                Next
                lista.Add(linha)
            End While
        End Using
        Return lista
    End Function

    ''' <summary>The rows of the tests' codes (9400-9599, 940-959), from earlier runs or this one.</summary>
    Private Shared Sub LimpaLinhas()
        Executa("DELETE FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO WHERE ID_PROCESSO_CDPROCESSO BETWEEN 9400 AND 9599 OR ID_CERTIDAO_DIVIDA_ATIVA IN (SELECT ID FROM CERTIDAO_DIVIDA_ATIVA WHERE NUMERO BETWEEN 9400 AND 9599 OR NUMERO BETWEEN 940 AND 959)")
        Executa("DELETE FROM CERTIDAO_DIVIDA_ATIVA_PESSOA WHERE ID_CERTIDAO_DIVIDA_ATIVA IN (SELECT ID FROM CERTIDAO_DIVIDA_ATIVA WHERE NUMERO BETWEEN 9400 AND 9599 OR NUMERO BETWEEN 940 AND 959)")
        Executa("DELETE FROM CERTIDAO_DIVIDA_ATIVA WHERE NUMERO BETWEEN 9400 AND 9599 OR NUMERO BETWEEN 940 AND 959")
        For Each tabela In {"PessoaProcesso", "Andamento", "DocumentoProcesso", "SAJ_PetIntermediaria", "SAJ_Integracao", "InconsistenciaIntegracaoSAJ", "Certidao", "Processo"}
            Executa($"DELETE FROM {tabela} WHERE cdProcesso BETWEEN 9400 AND 9599")
        Next
        Executa("DELETE FROM Envio WHERE cdEnvio BETWEEN 9400 AND 9599")
        Executa("DELETE FROM Endereco WHERE cdPessoa BETWEEN 9400 AND 9599")
        Executa("DELETE FROM Advogado WHERE cdPessoa BETWEEN 9400 AND 9599")
        Executa("DELETE FROM Pessoa WHERE cdPessoa BETWEEN 9400 AND 9599")
        Executa("DELETE FROM Assunto WHERE cdArea BETWEEN 940 AND 959")
        Executa("DELETE FROM TipoAcao WHERE cdArea BETWEEN 940 AND 959")
        Executa("DELETE FROM Area WHERE cdArea BETWEEN 940 AND 959")
        Executa("DELETE FROM Vara WHERE cdOrgao BETWEEN 9400 AND 9599")
        Executa("DELETE FROM Orgao WHERE cdOrgao BETWEEN 9400 AND 9599")
        Executa("DELETE FROM Fase WHERE cdFase BETWEEN 9400 AND 9599")
        Executa("DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9400 AND 9599")
    End Sub

    ''' <summary>
    ''' The tables the integration screens read, with the tests' codes: the default municipality (Velvaren, RJ, the
    ''' TJ's 941), the author (the prefeitura), an executado and a lawyer, the fiscal execution's area, type of action
    ''' and subject, an órgão with its vara, a phase.
    ''' </summary>
    Private Shared Sub Referencias()
        If CInt(Valor("SELECT COUNT(*) FROM UnidadeFederacao WHERE sgUf = 'RJ'")) = 0 Then Executa("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('RJ', 'Rio de Janeiro')")
        Executa("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf, cdMunicipioTJ) VALUES (9401, 'Velvaren', 'RJ', 941)")
        Executa("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9401, 'Prefeitura Municipal de Velvaren', 'J', 12345678000199)")
        Executa("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf, nrIdentidade, nmOrgaoIdentidade, nmPai, nmMae, dtNascimento, sgEstadoNaturalidade) " &
                "VALUES (9402, 'Ana Souza', 'F', 11122233344, '12.345.678-9', 'IFP', 'João Souza', 'Maria Souza', '1970-05-20', 'RJ')")
        Executa("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9403, 'Paulo Procurador', 'F', 55566677788)")
        Executa("INSERT INTO Advogado (cdPessoa, nrOAB, sgUF, inProcurador) VALUES (9403, '12345', 'RJ', 'S')")
        Executa("INSERT INTO Endereco (cdPessoa, inTipoEndereco, cdMunicipio, inLocalExtra, dsComplemento, nrImovel, dsBairro, dsLogradouro, cdCep) " &
                "VALUES (9402, 1, 9401, 'S', 'casa', '20', 'Centro', 'Rua B', 20000001)")
        Executa("INSERT INTO Area (cdArea, dsArea) VALUES (941, 'Fiscal')")
        Executa("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao) VALUES (941, 941, 'Execução Fiscal')")
        Executa("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto) VALUES (941, 941, 941, 'Dívida Ativa')")
        Executa("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia) VALUES (9401, 'Fórum de Velvaren', 1)")
        Executa("INSERT INTO Vara (cdOrgao, cdVara, dsVara, cdServentiaTJ) VALUES (9401, 1, '1ª Vara Cível', 9401)")
        Executa("INSERT INTO Fase (cdFase, dsFase) VALUES (9401, 'Citação')")
    End Sub

    ''' <summary>
    ''' The customisation the integration screens read (ParametroSistema): the AR exchange on (inRetornoAR, read by
    ''' funVerificaRetornoAR as Main does after the login), the default municipality and author, the fiscal
    ''' execution's area, type of action, subject and órgão, the next process and shipment codes in the tests' range.
    ''' The row is put back as it was afterwards.
    ''' </summary>
    Private Sub Configura()
        ParametrosAntes = GuardaParametroSistema()
        Executa("UPDATE ParametroSistema SET inRetornoAR = 'S', cdMunicipioPadrao = 9401, cdPessoaAutorPadrao = 9401, cdAreaExecucaoFiscal = 941, " &
                "cdTipoAcaoExecucaoFiscal = 941, cdAssuntoExecucaoFiscal = 941, cdOrgaoExecucaoFiscal = 9401, cdProximoProcesso = 9450, cdProximoEnvio = 9401")
        Assert.True(CBool(TorravoPCSessao.Chama("modPCPROJET", "funVerificaRetornoAR")))
    End Sub

    Private Sub Restaura()
        RestauraParametroSistema(ParametrosAntes)
        Executa("UPDATE PARAMETRO_SISTEMA SET VALOR = 'N' WHERE GRUPO = 1 AND CHAVE = 'VerificaVersaoCDAInicializacao'")
    End Sub

#End Region

#Region "AR"

    Private Shared Function CDAe(ano As Short, numero As Integer, versao As Integer, nome As String, cpf As String) As String
        Return $"<CDAe Id=""{numero}""><DataGeracao>{ano}-03-01T00:00:00</DataGeracao><Ano>{ano}</Ano><Numero>{numero}</Numero><Situacao>0</Situacao>" &
               $"<Dados><Versao Numero=""{versao}""><DataAtualizacao>{ano}-03-01T00:00:00</DataAtualizacao><AnoProcesso>0</AnoProcesso><NumeroProcesso>0</NumeroProcesso>" &
               "<EnderecoCadastro><Logradouro>Rua A</Logradouro><Numero>10</Numero><Cep>20000000</Cep><Municipio>Velvaren</Municipio><Uf>RJ</Uf></EnderecoCadastro>" &
               $"<PartePassiva><Pessoa><Tipo>F</Tipo><CpfCnpj><Cpf>{cpf}</Cpf></CpfCnpj><NomeRazaoSocial>{nome}</NomeRazaoSocial>" &
               "<Endereco><Logradouro>Rua B</Logradouro><Numero>20</Numero><Bairro>Centro</Bairro><Cep>20000001</Cep><Municipio>Velvaren</Municipio><Uf>RJ</Uf></Endereco></Pessoa></PartePassiva>" &
               $"<Lancamentos><Lancamento><CodigoTributo>1</CodigoTributo><Ano>{ano - 1}</Ano><DataLancamento>{ano - 1}-01-01T00:00:00</DataLancamento><DataVencimento>{ano - 1}-02-01T00:00:00</DataVencimento>" &
               "<Valores><Principal><Valor>100</Valor><FundamentoLegal>Lei 1</FundamentoLegal></Principal><Juros><Valor>0</Valor></Juros>" &
               "<Multa><Valor>0</Valor></Multa><Correcao><Valor>0</Valor></Correcao></Valores></Lancamento></Lancamentos></Versao></Dados></CDAe>"
    End Function

    ''' <summary>Writes the AR replacement's data file: CDAs (year, number, versions) and petitions.</summary>
    Private Sub EscreveAR(certidoes As IEnumerable(Of XElement), Optional peticoes As IEnumerable(Of XElement) = Nothing)
        Dim ar As New XElement("AR", certidoes, peticoes)
        ar.Save(Path.Combine(Substitutos.PastaAR, "AR.xml"))
    End Sub

    Private Shared Function CDA(ano As Short, numero As Integer, nome As String, cpf As String, ParamArray versoes As Integer()) As XElement
        Return New XElement("CDA", New XAttribute("Ano", ano), New XAttribute("Numero", numero), New XAttribute("Integrada", "false"),
                            versoes.Select(Function(v) New XElement("Versao", New XAttribute("ID", numero * 10 + v), New XAttribute("NumeroVersao", v),
                                                                   New XAttribute("Nome", nome), New XAttribute("Valor", "100"), New XAttribute("ValorUfir", "0"),
                                                                   New XAttribute("DataGeracao", $"{ano}-03-01T00:00:00"), New XAttribute("DataAtualizacao", $"{ano}-03-01T00:00:00"),
                                                                   New XAttribute("TipoCadastro", 1), New XAttribute("NumeroCadastro", numero), New XAttribute("Situacao", 1),
                                                                   New XAttribute("FaseCobranca", 0), New XElement("XML", CDAe(ano, numero, v, nome, cpf)))))
    End Function

    Private Shared Function Peticao(numero As Integer, distribuicao As String, ParamArray certidoes As Integer()) As XElement
        Return New XElement("Peticao", New XAttribute("ID", numero), New XAttribute("Ano", 2024), New XAttribute("Numero", numero),
                            New XAttribute("NumeroProcessoDistribuicao", distribuicao), New XAttribute("Situacao", 1), New XAttribute("Integrada", "false"),
                            New XElement("DataAjuizamento", "2024-04-01T00:00:00"),
                            certidoes.Select(Function(c) New XElement("CDA", New XAttribute("Ano", 2024), New XAttribute("Numero", c))))
    End Function

#End Region

    <Fact>
    Public Sub SincronizacaoDeCDAsNaInicializacaoAlcancaOARELevaAFalhaDeConexao()
        ' A process of the program with a CDA of version 1; the AR holds version 2 of it.
        Executa("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, vlCausa) VALUES (9401, @p0, 'A', 100)", Today)
        Dim xml = CDAe(2024, 9401, 1, "Ana Souza", "11122233344")
        Executa("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, XML_CDA, VALOR_TOTAL, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, NR_VERSAO, INTEGRADO, TIPO_CADASTRO, NUMERO_CADASTRO) " &
                "VALUES (2024, 9401, @p0, 100, '2024-03-01', '2024-03-01', 1, 1, 1, 1, 9401)", xml)
        Executa("INSERT INTO CERTIDAO_DIVIDA_ATIVA_PROCESSO (ID_CERTIDAO_DIVIDA_ATIVA, ID_PROCESSO_CDPROCESSO) SELECT ID, 9401 FROM CERTIDAO_DIVIDA_ATIVA WHERE NUMERO = 9401")
        EscreveAR({CDA(2024, 9401, "Ana Souza", "11122233344", 1, 2)})
        Executa("UPDATE PARAMETRO_SISTEMA SET VALOR = 'S' WHERE GRUPO = 1 AND CHAVE = 'VerificaVersaoCDAInicializacao'")

        ' The start's later step, as Main runs it after the login: asks, and shows the CDAs to update.
        Chama("modPCPROJET", "subVerificaAtualizacaoCDA", True)
        Dim consulta As Form = Nothing
        Assert.True(TorravoPCSessao.Espera(Function()
                                               consulta = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmConsultaCDA" AndAlso f.Visible)
                                               Return consulta IsNot Nothing
                                           End Function, 20), String.Join(" | ", TorravoPCSessao.Mensagens))
        Assert.Contains("Existem certidões de dívida ativa pendentes de atualização. Deseja atualizar as mesmas?", TorravoPCSessao.Mensagens)
        consulta.Close()

        ' With the AR stopped, the step fails with the code's message, marked (Source) as the one Main shows and goes
        ' on after; the menu's Sincronização de CDAs shows it.
        TorravoPCSessao.Mensagens.Clear()
        Substitutos.ParaAR()
        Try
            Dim falha = Assert.Throws(Of TargetInvocationException)(Sub() Chama("modPCPROJET", "subVerificaAtualizacaoCDA", True)).InnerException
            Assert.Equal("O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente.", falha.Message)
            Assert.Contains("conexaoServidorAR", falha.Source)
            DirectCast(Membro(TorravoPCSessao.Principal, "mnuSincronizaCDA"), ToolStripMenuItem).PerformClick()
        Finally
            Substitutos.IniciaAR()
        End Try
        Assert.Equal({"O serviço GARMETIX AR - Integração não foi inicializado ou o endereço de acesso não está configurado corretamente."}, TorravoPCSessao.Mensagens)
        Assert.True(TorravoPCSessao.Principal.Visible)
    End Sub

    <Fact>
    Public Sub CDAsDoARSaoImportadasEGeramProcessosEmLote()
        Executa("INSERT INTO Pessoa (cdPessoa, nmPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9501, 'Bruno Lima', 'F', 22233344455)")
        ' Both in force at the AR (situação 0: normal), as a process may only take such CDAs.
        Dim certidoes = {CDA(2024, 9511, "Ana Souza", "11122233344", 1), CDA(2024, 9512, "Bruno Lima", "22233344455", 1)}
        certidoes.Elements("Versao").ToList().ForEach(Sub(v) v.SetAttributeValue("Situacao", 0))
        EscreveAR(certidoes)

        ' Consulta CDA > Importa: the CDAs the AR has not handed over yet.
        Dim consulta = AbreMenu("mnuConsultaCDA", "frmConsultaCDA")
        Clica(consulta, "Importa")
        Dim importacao = Tela("frmImportacaoCDA")
        Clica(importacao, "Solicita")
        Dim grade = DirectCast(Membro(importacao, "_gridDataCDA"), clsGridData)
        Assert.Equal({9511, 9512}, LinhasGrade(grade, "NUMERO").Select(Function(l) CInt(l("NUMERO"))))
        MarcaTodas(grade)

        ' Grava imports them and shows the result; the answer Yes opens the batch generation of processes for the
        ' CDAs imported, and the list is asked again: the AR holds none left. There Gera refuses a subject not of
        ' the fiscal execution, then generates one process a CDA (the defaults: no grouping, Judicial, no órgão)
        ' and shows them.
        Dim resultado As List(Of Dictionary(Of String, Object)) = Nothing
        Dim gerados As List(Of Dictionary(Of String, Object)) = Nothing
        Dim lote As Form = Nothing
        AoAbrir("frmImportacaoResultado", Sub(f) resultado = LinhasGrade(Membro(f, "GridResultado"), "NUMERO", "EXCECAO"))
        AoAbrir("frmGeracaoProcessosEmLote", Sub(f)
                                                 lote = f
                                                 Dim assunto = DirectCast(Membro(f, "mskAssunto"), PrilaLio.BravoVex)
                                                 assunto.Text = "942"
                                                 Clica(f, "Gera")
                                                 assunto.Text = "941"
                                                 AoAbrir("frmGeracaoProcessosEmLoteResultado", Sub(r)
                                                                                                  gerados = LinhasGrade(Membro(r, "GridResultado"), "PROCESSO", "NUMERO", "EXCECAO")
                                                                                                  Foca(r)
                                                                                              End Sub)
                                                 Clica(f, "Gera")
                                             End Sub)
        Clica(importacao, "Grava")
        SemFalhas()
        Assert.Empty(TorravoPCSessao.Falhas)
        Assert.All(resultado, Sub(l) Assert.True(String.IsNullOrEmpty(CStr(l("EXCECAO"))), CStr(l("EXCECAO"))))
        Assert.Equal({"Deseja gerar lote de processos para as Certidões de Dívida Ativa Importadas?",
                      "Só é possível vincular certidões a processo de Execução Fiscal. Por favor, confira o Tipo de Ação, Área e Assunto informados."}, TorravoPCSessao.Mensagens)
        Assert.Equal({9511, 9512}, resultado.Select(Function(l) CInt(l("NUMERO"))))
        Dim importadas = Linhas("SELECT ID, NUMERO, NR_VERSAO FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 2024 AND NUMERO IN (9511, 9512) ORDER BY NUMERO")
        Assert.Equal({9511, 9512}, importadas.Select(Function(l) CInt(l("NUMERO"))))
        Assert.All(importadas, Sub(l) Assert.Equal(1, CInt(l("NR_VERSAO"))))
        Assert.NotNull(lote)
        Assert.Equal(importadas.Select(Function(l) CInt(l("ID"))), DirectCast(Membro(lote, "ListaIdsCertidoesDividaAtiva"), IEnumerable(Of Integer)))
        Assert.Equal(2, XDocument.Load(Path.Combine(Substitutos.PastaAR, "AR.xml")).Root.Elements("CDA").Count(Function(c) CBool(c.Attribute("Integrada"))))
        Assert.Empty(LinhasGrade(grade, "NUMERO"))

        ' The result lists a process a CDA, without failures; the processes hold the screen's area, type of action
        ' and subject and are linked to their CDAs.
        Assert.True(gerados IsNot Nothing, String.Join(" | ", TorravoPCSessao.Mensagens))
        Assert.All(gerados, Sub(l) Assert.True(String.IsNullOrEmpty(CStr(l("EXCECAO"))), CStr(l("EXCECAO"))))
        Dim vinculos = Linhas("SELECT p.ID_PROCESSO_CDPROCESSO AS PROCESSO, c.NUMERO FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO p JOIN CERTIDAO_DIVIDA_ATIVA c ON c.ID = p.ID_CERTIDAO_DIVIDA_ATIVA " &
                              "JOIN Processo x ON x.cdProcesso = p.ID_PROCESSO_CDPROCESSO AND x.cdArea = 941 AND x.cdTipoAcao = 941 AND x.cdAssunto = 941 WHERE c.NUMERO IN (9511, 9512) ORDER BY c.NUMERO")
        Assert.Equal({9511, 9512}, vinculos.Select(Function(l) CInt(l("NUMERO"))))
        Assert.Equal(2, vinculos.Select(Function(l) CInt(l("PROCESSO"))).Distinct().Count())
        Assert.Equal(vinculos.Select(Function(l) $"{l("PROCESSO")}/{l("NUMERO")}"), gerados.Select(Function(l) $"{l("PROCESSO")}/{l("NUMERO")}").OrderBy(Function(t) t.Split("/"c)(1)))
        ' The AR got their filing data: a petition a process (its number the process's), with its CDA.
        Dim peticoes = XDocument.Load(Path.Combine(Substitutos.PastaAR, "AR.xml")).Root.Elements("Peticao")
        Assert.Equal(vinculos.Select(Function(l) $"{l("PROCESSO")}/{l("NUMERO")}"), peticoes.Select(Function(e) $"{e.@Numero}/{e.<CDA>.@Numero}").OrderBy(Function(t) t.Split("/"c)(1)))
    End Sub

    <Fact>
    Public Sub PeticoesDoARSaoImportadasComoProcessos()
        ' Petition 9551 with a CDA; petition 9552 has the number of a process the program already holds.
        Executa("INSERT INTO Processo (cdProcesso, dtInclusao, inSituacaoProcesso, vlCausa) VALUES (9552, @p0, 'A', 100)", Today)
        EscreveAR({CDA(2024, 9521, "Ana Souza", "11122233344", 1)},
                  {Peticao(9551, "0009551-10.2024.8.19.0001", 9521), Peticao(9552, "0009552-10.2024.8.19.0001")})

        ' Importação de Petições > Solicita lists the petitions the AR has not handed over; Importar asks the process
        ' data (Detalhes), Grava imports and shows the result.
        Dim tela = AbreMenu("mnuImportaPeticoes", "frmImportacaoPeticao")
        Clica(tela, "Solicita")
        Dim grade = DirectCast(Membro(tela, "_gridDataPeticao"), clsGridData)
        Assert.Equal({9551, 9552}, LinhasGrade(grade, "NUMERO").Select(Function(l) CInt(l("NUMERO"))))
        MarcaTodas(grade)
        Dim resultado As List(Of Dictionary(Of String, Object)) = Nothing
        AoAbrir("frmImportacaoPeticaoDetalhes", Sub(f)
                                                    For Each campo In {"mskArea", "mskTipoAcao", "mskAssunto"}
                                                        DirectCast(Membro(f, campo), PrilaLio.BravoVex).Text = "941"
                                                    Next
                                                    DirectCast(Membro(f, "mskcdOrgao"), PrilaLio.BravoVex).Text = "9401"
                                                    Invoca(f, "mskcdOrgao_Leave", f, EventArgs.Empty)
                                                    AoAbrir("frmImportacaoPeticaoResultado", Sub(r) resultado = LinhasGrade(Membro(r, "GridResultado"), "NUMERO", "EXCECAO"))
                                                    Invoca(f, "sbbButtonBar_Grava")
                                                End Sub)
        Clica(tela, "Importar")
        SemFalhas()
        Assert.Empty(TorravoPCSessao.Falhas)
        Assert.True(resultado IsNot Nothing, String.Join(" | ", TorravoPCSessao.Mensagens))
        Assert.Equal({9551, 9552}, resultado.Select(Function(l) CInt(l("NUMERO"))))
        Assert.True(String.IsNullOrEmpty(CStr(resultado(0)("EXCECAO"))), CStr(resultado(0)("EXCECAO")))
        Assert.Equal("Já existe um processo cadastrado com o número 9552.", CStr(resultado(1)("EXCECAO")))

        ' Process 9551 holds the petition's distribution number, the CDA and its debtor; the AR marks it integrated
        ' and lists only the other one.
        Assert.Equal("0009551-10.2024.8.19.0001", CStr(Valor("SELECT nrDistribuicao FROM Processo WHERE cdProcesso = 9551")))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM CERTIDAO_DIVIDA_ATIVA_PROCESSO p JOIN CERTIDAO_DIVIDA_ATIVA c ON c.ID = p.ID_CERTIDAO_DIVIDA_ATIVA WHERE p.ID_PROCESSO_CDPROCESSO = 9551 AND c.NUMERO = 9521")))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM PessoaProcesso WHERE cdProcesso = 9551 AND cdPessoa = 9402")))
        Assert.Equal({9552}, LinhasGrade(grade, "NUMERO").Select(Function(l) CInt(l("NUMERO"))))
    End Sub

    <Fact>
    Public Sub LoteDeCDAsImportaTodasDepoisDeUmaPausa()
        EscreveAR({CDA(2023, 9531, "Ana Souza", "11122233344", 1), CDA(2024, 9532, "Ana Souza", "11122233344", 1), CDA(2024, 954, "Ana Souza", "11122233344", 1)})

        ' Importa, Solicita, three CDAs marked (the user takes a while over it), Grava: each of them is imported, none of
        ' the calls to the AR waits for its time-out (no lote de processos asked for).
        Dim consulta = AbreMenu("mnuConsultaCDA", "frmConsultaCDA")
        Clica(consulta, "Importa")
        Dim importacao = Tela("frmImportacaoCDA")
        Clica(importacao, "Solicita")
        MarcaTodas(DirectCast(Membro(importacao, "_gridDataCDA"), clsGridData))
        TorravoPCSessao.Espera(Function() False, 16)
        TorravoPCSessao.Sessao.Resposta = vbNo
        Dim resultado As List(Of Dictionary(Of String, Object)) = Nothing
        Dim ordenadas As IEnumerable(Of Integer) = Nothing
        AoAbrir("frmImportacaoResultado", Sub(f)
                                              resultado = LinhasGrade(Membro(f, "GridResultado"), "NUMERO", "EXCECAO")
                                              ' The rows come by year, then number; a click on the header of Nr. Certidão (the grid's second column) sorts them by number.
                                              Dim grade = DirectCast(Membro(f, "tgrCDAsImportadas"), PrilaLio.SUGrid)
                                              Dim ponto = grade.PointToScreen(New Drawing.Point(CInt((grade.ColumnRectLeft(2) + grade.ColumnRectWidth(2) / 2) / 15), 5))
                                              Foca(f)
                                              TorravoPCSessao.XDoTool($"mousemove {ponto.X} {ponto.Y} click 1")
                                              TorravoPCSessao.Espera(Function()
                                                                         ordenadas = LinhasGrade(Membro(f, "GridResultado"), "NUMERO").Select(Function(l) CInt(l("NUMERO"))).ToList()
                                                                         Return Not ordenadas.SequenceEqual({9531, 954, 9532})
                                                                     End Function, 5)
                                          End Sub)
        Clica(importacao, "Grava")
        SemFalhas()
        Assert.Equal({"9531: ", "954: ", "9532: "}, resultado.Select(Function(l) $"{l("NUMERO")}: {l("EXCECAO")}"))
        Assert.Equal({954, 9531, 9532}, ordenadas)
        Assert.Equal(3, CInt(Valor("SELECT COUNT(*) FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO IN (2023, 2024) AND NUMERO IN (9531, 9532, 954)")))
    End Sub

    <Fact>
    Public Sub CDASemPDFGuardadoImprimeOPDFDoAR()
        ' An imported CDA, no PDF stored; the AR holds it.
        Executa("INSERT INTO CERTIDAO_DIVIDA_ATIVA (ANO, NUMERO, XML_CDA, VALOR_TOTAL, DATA_GERACAO, DATA_ATUALIZACAO, SITUACAO, NR_VERSAO, INTEGRADO, TIPO_CADASTRO, NUMERO_CADASTRO) " &
                "VALUES (2024, 9541, @p0, 100, '2024-03-01', '2024-03-01', 0, 1, 1, 1, 9541)", CDAe(2024, 9541, 1, "Ana Souza", "11122233344"))
        EscreveAR({CDA(2024, 9541, "Ana Souza", "11122233344", 1)})
        Dim arquivo = AppDomain.CurrentDomain.BaseDirectory & "Impressoes/cda_2024_9541.pdf"   ' where 018 writes it
        If File.Exists(arquivo) Then File.Delete(arquivo)

        ' Consulta CDA: Consulta lists it, marked, Imprime gets its PDF from the AR, keeps it and writes it to be opened.
        Dim consulta = AbreMenu("mnuConsultaCDA", "frmConsultaCDA")
        DirectCast(Membro(consulta, "msknrCertidaoInicial"), PrilaLio.BravoVex).Text = "9541"
        DirectCast(Membro(consulta, "msknrCertidaoFinal"), PrilaLio.BravoVex).Text = "9541"
        Clica(consulta, "Consulta")
        MarcaTodas(DirectCast(Membro(consulta, "_gridDataCDA"), clsGridData))
        Clica(consulta, "Imprime")
        Assert.True(File.Exists(arquivo), String.Join(" | ", TorravoPCSessao.Mensagens))
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(File.ReadAllBytes(arquivo), 0, 4))
        Assert.Equal(File.ReadAllBytes(arquivo), Valor("SELECT ARQUIVO_PDF FROM CERTIDAO_DIVIDA_ATIVA WHERE ANO = 2024 AND NUMERO = 9541"))
        ' It opens in the machine's viewer (the test closes it).
        Assert.True(TorravoPCSessao.FechaVisor("cda_2024_9541"), "the PDF did not open")
    End Sub

End Class
