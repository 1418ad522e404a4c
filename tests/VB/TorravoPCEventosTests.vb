Imports System.IO
Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' Events of issue 20 joined to their handlers, behind the licence check (TorravoPCSessao), on rows of codes 9500-9599:
''' frmConsultaBancoDados (026) printing a query's result through its button bar's Imprime, and frmImportaCertidoes'
''' Grava refusing a certidões file of another layout version.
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
        TorravoPCApoioConsultas.Sql("DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9500 AND 9599")
    End Sub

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

    <Fact>
    Public Sub ConsultaBancoDadosImprime()
        TorravoPCApoioConsultas.Sql("INSERT INTO TipoPrefixoPasta (cdTipoPrefixoPasta, dsTipoPrefixoPasta) VALUES (9501, 'PX9501'), (9502, 'PX9502')")
        ' The lookups of the screens (modPCPROJET.funConsultaTabela) open frmConsultaBancoDados when the parameter
        ' "ConsultaBancoDados" (Parametros.inTipoConsulta) is on.
        modTALMERIA.supAtribuiPropriedade("ConsultaBancoDados", True)
        Dim inicio As Date = Now.AddSeconds(-1)
        Dim mensagensImpressao As String = Nothing
        Dim aberta As Boolean
        ' Without a desktop (as on this machine) the report goes to a PDF in the temporary folder.
        Dim relogio = AoAbrir("frmConsultaBancoDados",
            Sub(f)
                aberta = True
                Dim antes As Integer = _host.Mensagens.Count
                _host.Desktop = False
                Try
                    CObj(f).sbbButtonBar.Buttons("Imprime").Execute()
                Finally
                    _host.Desktop = True
                End Try
                mensagensImpressao = TorravoPCApoioConsultas.Msgs(antes)
            End Sub)
        Try
            TorravoPCSessao.Chama("modPCPROJET", "funConsultaTabela", "TipoPrefixoPasta")
        Finally
            relogio.Stop()
            relogio.Dispose()
        End Try
        Assert.True(aberta, TorravoPCApoioConsultas.Msgs())
        Assert.True(TorravoPCSessao.Falhas.Count = 0, String.Join(vbLf, TorravoPCSessao.Falhas))
        Assert.Equal("", mensagensImpressao)
        Dim pdf As String = Directory.GetFiles(Path.GetTempPath(), "rel-*.pdf").Where(Function(a) File.GetLastWriteTime(a) >= inicio).
            OrderByDescending(Function(a) File.GetLastWriteTime(a)).FirstOrDefault()
        Assert.True(pdf IsNot Nothing, "no report in " & Path.GetTempPath())
        Try
            ' The report's lines are the PDF's text strings: the title row and a row a record, in columns.
            Dim textos = File.ReadAllLines(pdf, Text.Encoding.GetEncoding(28591)).Where(Function(l) l.EndsWith(") Tj")).
                Select(Function(l) l.Substring(1, l.Length - 5)).ToList()
            Assert.Contains("Codigo Descricao", textos)
            Assert.Contains("9501   PX9501", textos)
            Assert.Contains("9502   PX9502", textos)
        Finally
            File.Delete(pdf)
        End Try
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
        ' No menu item opens the screen: it is opened as mdiPrincipal opens its neighbour, the importation of the
        ' accessory tables (mnuIntegImpLocalizacao_Click), with the permissions of that option.
        Dim opcao As ToolStripMenuItem = TorravoPCSessao.Menu("mnuIntegImpLocalizacao")
        Assert.True(modTALMERIA.supVerificaAutorizacao(opcao, ""))
        modTALMERIA.supLePermissoesFuncao(opcao)
        Dim tela As Object = TorravoPCSessao.Formulario("frmImportaCertidoes")
        tela.Show()
        Assert.True(TorravoPCSessao.Espera(Function() tela.Visible, 10))
        ' The screen has no Form_Load of its own: the permissions go to its buttons as its neighbours' Form_Load does.
        modTALMERIA.supAtribuiPermissaoBotoes(tela)

        ' A file of another layout version (its header line "0" and the version) is refused with the program's message.
        Dim arquivo As String = Path.Combine(TorravoPCSessao.Sessao.Pasta, "Cert141226100000.txt")
        File.WriteAllLines(arquivo, {"00002", "1"})
        Dim antes As Integer = _host.Mensagens.Count
        tela.txtCaminhoArqImportacao.Text = arquivo
        tela.sbbButtonBar_Grava()
        Assert.Equal("Versão do layout do aquivo (" & arquivo & ") está incompatível com o layout atual (0003) do Sistema de Procuradoria!",
                     TorravoPCApoioConsultas.Msgs(antes))
        Assert.True(TorravoPCSessao.Falhas.Count = 0, String.Join(vbLf, TorravoPCSessao.Falhas))
        TorravoPCSessao.FechaTela(tela)
    End Sub

End Class
