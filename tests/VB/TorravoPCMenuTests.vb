Imports System.Data.SqlClient
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' 019's main window behind the licence check (TorravoPCSessao): mdiPrincipal shows its menu groups, and one item of
''' each group (Tabelas, Manutenções, Consultas, Relatórios, Gráficos, Integrações, Suporte) opens its screen; every
''' item opens its screen on the schema 019_TorravoPC/db/PCARCETIL.sql without an SQL error for a missing table or column.
''' </summary>
Public Class TorravoPCMenuTests
    Implements IDisposable

    Private ReadOnly _ultimoLog As Object = Sql("SELECT ISNULL(MAX(cdLog), 0) FROM SU_LogRemoto")

    Public Sub New()
        TorravoPCSessao.Abre()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TorravoPCSessao.Fecha()
        ' The program logs the login and each menu access (supLog) in SU_LogRemoto: the rows of this test go.
        Sql("DELETE FROM SU_LogRemoto WHERE cdLog > @p0", _ultimoLog)
    End Sub

    Private Shared Function Sql(comando As String, ParamArray valores As Object()) As Object
        Dim porta As String = If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        Using c As New SqlConnection("Server=127.0.0.1," & porta & ";Database=PCARCETIL;User ID=sa;Password=x;Pooling=false"), cmd As New SqlCommand(comando, c)
            c.Open()
            For i = 0 To valores.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, valores(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub MainWindowOpensOneScreenOfEachMenuGroup()
        Dim mdi As Form = TorravoPCSessao.Principal
        Assert.True(mdi.Visible)

        Dim itens As New List(Of Tuple(Of String, String, String)) From {
            Tuple.Create("mnuArqTabelas", "mnuArqTabArea", "frmArea"),
            Tuple.Create("mnuManutencao", "mnuManProcessos", "frmProcesso"),
            Tuple.Create("mnuConsulta", "mnuConsultaCDA", "frmConsultaCDA"),
            Tuple.Create("mnuRelatorios", "mnuRelProcessos", "frmRelacaoProcessos"),
            Tuple.Create("mnuGraficos", "mnuProcessosPorArea", "frmGProcessosPorArea"),
            Tuple.Create("mnuIntegracoes", "mnuConsultaErrosIntegracao", "frmErroIntegraSAJ"),
            Tuple.Create("mnuSuporte", "mnuArqParCustomizacao", "frmCustomizacao")}

        For Each item In itens
            Dim grupo As ToolStripMenuItem = TorravoPCSessao.Menu(item.Item1)
            Dim opcao As ToolStripMenuItem = TorravoPCSessao.Menu(item.Item2)
            Assert.True(grupo.Enabled AndAlso opcao.Enabled, grupo.Text & " > " & opcao.Text)
            Dim mensagensAntes As Integer = TorravoPCSessao.Mensagens.Count

            opcao.PerformClick()

            Dim tela As Form = Nothing
            Assert.True(TorravoPCSessao.Espera(Function()
                                                   tela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = item.Item3 AndAlso f.Visible)
                                                   Return tela IsNot Nothing
                                               End Function, 20), opcao.Text & ": " & String.Join(" | ", TorravoPCSessao.Mensagens.Skip(mensagensAntes)))
            Assert.Same(mdi, tela.MdiParent)
            Assert.True(TorravoPCSessao.Mensagens.Count = mensagensAntes, item.Item3 & ": " & String.Join(" | ", TorravoPCSessao.Mensagens.Skip(mensagensAntes)))
            Assert.Empty(TorravoPCSessao.Falhas)

            Assert.True(TorravoPCSessao.FechaTela(tela), item.Item3 & " stays open")
        Next
    End Sub

    ''' <summary>
    ''' Every item of the menus as mdiPrincipal builds them (shown, enabled, no submenu) runs its handler, its screen
    ''' loads and is closed: no SQL error for a missing table or column shows, in the session's messages, a message
    ''' box, LannoLia's exception window (frmDetalhesExcecao) or TorravoPCSessao.Falhas.
    ''' </summary>
    <Fact>
    Public Sub EveryMenuItemOpensItsScreenWithoutSqlError()
        ' Left out: mnuArqSaida ends the program, mnuTrocaUsuario switches user; mnuAjudaPCcetil (the help viewer),
        ' mnuConArrecadacao (CONSULTA.EXE) and mnuProgramaExterno_* start external programs; nmuConversaoCDA,
        ' nmuConversaoPeticao and mnuSincronizaCDA open no screen but run jobs that rewrite the CDAs and petitions.
        Dim fora As String() = {"mnuArqSaida", "mnuTrocaUsuario", "mnuAjudaPCcetil", "mnuConArrecadacao", "nmuConversaoCDA", "nmuConversaoPeticao", "mnuSincronizaCDA"}
        Dim itens As New List(Of ToolStripMenuItem)
        Dim colhe As Action(Of ToolStripItemCollection) =
            Sub(colecao)
                For Each item In colecao.OfType(Of ToolStripMenuItem)().Where(Function(i) i.Available AndAlso i.Enabled)
                    If item.DropDownItems.Count > 0 Then colhe(item.DropDownItems) Else itens.Add(item)
                Next
            End Sub
        colhe(DirectCast(TorravoPCSessao.Principal, Form).Controls.OfType(Of MenuStrip)().First().Items)

        ' A modal window (a screen shown modal, a message box, the exception window) is noted once it has loaded and
        ' closed outside the tick (closing may ask a question of its own): a message box by its No/Cancel/OK button,
        ' a window that only hides itself when closed (the licence window) by Hide.
        Dim notas As New List(Of String)
        Dim vistas As New Dictionary(Of Form, Integer)
        Dim relogio As New Timer With {.Interval = 150}
        AddHandler relogio.Tick,
            Sub()
                For Each janela In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal).ToList()
                    vistas(janela) = If(vistas.ContainsKey(janela), vistas(janela), 0) + 1
                    If vistas(janela) Mod 10 <> 4 Then Continue For
                    Dim xml = janela.GetType().GetField("glfXml", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(janela)
                    notas.Add(If(xml Is Nothing, String.Join(" ", janela.Controls.Cast(Of Control)().Select(Function(c) c.Text)), DirectCast(xml, Xml.XmlDocument).OuterXml))
                    Dim botao As Button = janela.Controls.OfType(Of Button)().OrderBy(Function(b) -Array.IndexOf({"Cancel", "No", "OK"}, b.Text.Replace("&", ""))).FirstOrDefault()
                    janela.BeginInvoke(Sub()
                                           If janela.GetType().Name.Contains("MessageBox") AndAlso botao IsNot Nothing Then botao.PerformClick() Else janela.Close()
                                           If janela.Visible Then janela.Hide()
                                       End Sub)
                Next
            End Sub
        Dim erros As New List(Of String)
        relogio.Start()
        Try
            For Each item In itens.Where(Function(i) Not fora.Contains(i.Name) AndAlso Not i.Name.StartsWith("mnuProgramaExterno"))
                Dim antes = Application.OpenForms.Cast(Of Form)().ToList()
                Dim mensagens As Integer = TorravoPCSessao.Mensagens.Count
                notas.Clear()
                TorravoPCSessao.Falhas.Clear()
                item.PerformClick()
                Dim fim As Date = Now.AddMilliseconds(300)
                TorravoPCSessao.Espera(Function() Now > fim, 1)
                For Each tela In Application.OpenForms.Cast(Of Form)().Except(antes).ToList()
                    TorravoPCSessao.FechaTela(tela)
                Next
                erros.AddRange(TorravoPCSessao.Mensagens.Skip(mensagens).Concat(notas).Concat(TorravoPCSessao.Falhas.Select(Function(f) f.Message)) _
                    .Where(Function(m) m.Contains("Invalid object name") OrElse m.Contains("Invalid column name")).Select(Function(m) item.Name & ": " & m))
            Next
        Finally
            relogio.Dispose()
        End Try
        Assert.True(erros.Count = 0, String.Join(vbLf, erros))
    End Sub

    ''' <summary>
    ''' Escape on the main window asks whether to leave; answered No (Enter, its default), the program stays as it was:
    ''' Área, opened afterwards, checks its code when Tab leaves it (the code locks).
    ''' </summary>
    <Fact>
    Public Sub CancelledExitLeavesTheScreensChecking()
        Dim mdi As Form = TorravoPCSessao.Principal
        Responde("Return", Sub() XDoTool("windowfocus --sync " & mdi.Handle.ToInt64() & " key Escape"))
        Assert.True(mdi.Visible)
        AbreMenu("mnuArqTabelas", "mnuArqTabArea")
        Assert.True(TorravoPCSessao.Espera(Function() If(mdi.ActiveMdiChild?.GetType().Name, "") = "frmArea", 20))
        Dim tela As Object = mdi.ActiveMdiChild
        XDoTool("key Tab")
        Assert.False(CBool(tela.mskCdArea.Enabled))
        Assert.True(TorravoPCSessao.FechaTela(tela))
    End Sub

#Region "Consultas, Suporte and Ajuda, driven with the mouse and keys"

    ''' <summary>
    ''' Clicks (button 1, or 3 for the right one) the middle of a control or of an area of it; its window gets the X focus
    ''' first, as a window manager gives it to the window shown or clicked.
    ''' </summary>
    Friend Shared Sub Clica(controle As Control, Optional area As Rectangle = Nothing, Optional botao As Integer = 1)
        If TypeOf controle.TopLevelControl Is Form Then XDoTool("windowfocus --sync " & controle.TopLevelControl.Handle.ToInt64())
        If area.IsEmpty Then area = controle.ClientRectangle
        Dim ponto As Point = controle.PointToScreen(New Point(area.X + area.Width \ 2, area.Y + area.Height \ 2))
        XDoTool("mousemove " & ponto.X & " " & ponto.Y & " click " & botao)
    End Sub

    ''' <summary>The button of a screen's button bar with that text: the bar shows its enabled buttons in their order.</summary>
    Friend Shared Function Botao(tela As Form, texto As String) As Control
        Dim barra = DirectCast(tela.Controls.Find("sbbButtonBar", True)(0), PrilaLio.SUButtonBar)
        Dim mostrados = barra.Buttons.Cast(Of PrilaLio.SUButtonBarButton)().Where(Function(b) b.Visible AndAlso b.Enabled).Select(Function(b) b.Text).ToList()
        Return barra.Controls.OfType(Of PrilaLio.SUFocusButton)().Where(Function(b) b.Visible).OrderBy(Function(b) b.Location.X).ElementAt(mostrados.IndexOf(texto))
    End Function

    ''' <summary>Opens an option of the main window's menus: a click on its group, then one on the option.</summary>
    Friend Shared Sub AbreMenu(grupo As String, opcao As String)
        Dim g As ToolStripMenuItem = TorravoPCSessao.Menu(grupo), o As ToolStripMenuItem = TorravoPCSessao.Menu(opcao)
        Clica(g.Owner, g.Bounds)
        Assert.True(TorravoPCSessao.Espera(Function() o.Owner.Visible, 5), o.Text)
        Clica(o.Owner, o.Bounds)
    End Sub

    ''' <summary>Waits of QuandoAbrir: they end with the test.</summary>
    Friend Shared ReadOnly _relogios As New List(Of Timer)

    ''' <summary>
    ''' A modal window blocks the click that opens it: once the window of that type shows, acao runs on it from its
    ''' message loop (on each such window shown when todas; a failure is kept in Falhas and the window hidden). A window
    ''' still shown 30 s after its acao is a failure too, and hidden, so that the click that opened it returns.
    ''' </summary>
    Friend Shared Sub QuandoAbrir(tipo As String, acao As Action(Of Form), Optional todas As Boolean = False)
        Dim relogio As New Timer With {.Interval = 200}
        Dim vistas As New Dictionary(Of Form, Date)
        _relogios.Add(relogio)
        AddHandler relogio.Tick,
            Sub()
                For Each presa In vistas.Where(Function(v) v.Key.Visible AndAlso Now > v.Value).Select(Function(v) v.Key).ToList()
                    TorravoPCSessao.Falhas.Add(New TimeoutException(tipo & " still open 30 s after its action: " & presa.Text))
                    presa.Hide()
                Next
                Dim janela As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = tipo AndAlso f.Visible AndAlso Not vistas.ContainsKey(f))
                If janela Is Nothing OrElse (vistas.Count > 0 AndAlso Not todas) Then Return
                vistas(janela) = Date.MaxValue
                Try
                    acao(janela)
                Catch ex As Exception
                    TorravoPCSessao.Falhas.Add(ex)
                    janela.Hide()
                End Try
                vistas(janela) = Now.AddSeconds(30)
            End Sub
        relogio.Start()
    End Sub

    ''' <summary>
    ''' Licença de Uso: the file's path typed in its field (which has the focus), Grava clicked; Esc leaves, saying Yes to
    ''' leaving what is not saved.
    ''' </summary>
    Private Shared Sub GravaLicenca(arquivo As String)
        QuandoAbrir("frmLicencaUsoChavePublica",
                    Sub(tela)
                        XDoTool("windowfocus --sync " & tela.Handle.ToInt64())
                        XDoTool("type --delay 20 " & arquivo)
                        Clica(Botao(tela, "Grava"))
                        QuandoAbrir("MessageBoxForm", Sub(pergunta) Clica(pergunta.Controls.OfType(Of Button)().First(Function(b) b.Text = "Yes")))
                        XDoTool("windowfocus --sync " & tela.Handle.ToInt64() & " key Escape")
                    End Sub)
        AbreMenu("mnuSuporte", "mnuLicencaUso")
    End Sub

    ''' <summary>
    ''' A handled error shows LannoLia's error window with the original error (a file that is no licence: the maker's
    ''' public key, not in the repository, cannot be read); OK closes it (once) and the program goes on to refuse the file.
    ''' </summary>
    <Fact>
    Public Sub ErrorWindowShowsTheOriginalErrorAndTheProgramGoesOn()
        Dim arquivo As String = Path.Combine(TorravoPCSessao.Sessao.Pasta, "nada.lic")
        File.WriteAllText(arquivo, "nada")
        Dim detalhes As New List(Of String)
        QuandoAbrir("frmDetalhesExcecao",
                    Sub(janela)
                        detalhes.Add(janela.Controls.Find("rtbMensagem", True)(0).Text)
                        Clica(janela.Controls.Find("cmdOK", True)(0))
                    End Sub, True)
        GravaLicenca(arquivo)
        Assert.Empty(TorravoPCSessao.Falhas)
        Assert.Contains("Resource with identifier 'CHAVEPUBLICA' not found", detalhes.First())
        Assert.Equal("O arquivo de licença é inválido.", TorravoPCSessao.Mensagens.Last())
        Assert.DoesNotContain(TorravoPCSessao.Mensagens, Function(m) m.StartsWith("<Excecao>"))
    End Sub

    ''' <summary>Licença de Uso: one click on Grava with a file that does not exist says so once.</summary>
    <Fact>
    Public Sub LicencaSaysOnceThatTheFileIsMissing()
        GravaLicenca(Path.Combine(TorravoPCSessao.Sessao.Pasta, "falta.lic"))
        Assert.Empty(TorravoPCSessao.Falhas)
        Assert.Equal({"O arquivo de licença não foi encontrado."}, TorravoPCSessao.Mensagens)
    End Sub

    ''' <summary>
    ''' Grupos de Usuários: a right click on a group opens its popup menu, whose Novo usuário adds a user to it; a right
    ''' click on that user opens the user's, whose Remover usuário removes it (the host says Yes). The group has a rule
    ''' stored before the authorisation columns of saving and deleting were added (NULL there), and its new users get the
    ''' rule without those columns: removing one user while another has it passes the integrity check.
    ''' </summary>
    <Fact>
    Public Sub GruposDeUsuariosPopupAddsAndRemovesAUser()
        Dim contagem As String = "SELECT COUNT(*) FROM GrupoUsuarios_Usuario g JOIN Usuario u ON u.cdUsuario = g.cdUsuario WHERE g.cdGrupoUsuarios = 2 AND u.nmUsuario LIKE 'NOVO%'"
        Dim adicionados As Integer = -1
        QuandoAbrir("frmGruposUsuarios",
                    Sub(tela)
                        Dim f = DirectCast(tela, frmGruposUsuarios), arvore As TreeView = f.tvwGruposUsuarios
                        Dim escolhe = Sub(item As ToolStripItem)
                                          Assert.True(TorravoPCSessao.Espera(Function() item.Owner IsNot Nothing AndAlso item.Owner.Visible, 5), item.Text)
                                          Clica(item.Owner, item.Bounds)
                                      End Sub
                        Clica(arvore, arvore.Nodes.Find("Grupo: Usuários", True)(0).Bounds, 3)
                        escolhe(f.mnuNovoUsuario)
                        adicionados = CInt(Sql(contagem))
                        Clica(arvore, arvore.Nodes.Find("Grupo: Usuários", True)(0).Bounds, 3)
                        escolhe(f.mnuNovoUsuario)
                        Clica(arvore, arvore.SelectedNode.Bounds, 3)
                        escolhe(f.mnuRemoverUsuario)
                        Clica(arvore, arvore.SelectedNode.Bounds, 3)
                        escolhe(f.mnuRemoverUsuario)
                        XDoTool("windowfocus --sync " & tela.Handle.ToInt64() & " key Escape")
                    End Sub)
        Try
            Sql("INSERT INTO PermissaoGravacaoExclusao (tpPermissao, cdUsuario, chOpcao, inGravacaoNegada, inExclusaoNegada, inAutorizacao) VALUES (2, 2, '100003000', 'S', 'N', 0)")
            AbreMenu("mnuSuporte", "mnuGruposUsuarios")
            Assert.Empty(TorravoPCSessao.Falhas)
            Assert.Equal(1, adicionados)
            Assert.Equal(0, CInt(Sql(contagem)))
        Finally
            Sql("DELETE FROM PermissaoGravacaoExclusao WHERE chOpcao = '100003000'")
            For Each tabela In {"GrupoUsuarios_Usuario", "Usuario"}
                Sql("DELETE FROM " & tabela & " WHERE cdUsuario IN (SELECT cdUsuario FROM Usuario WHERE nmUsuario LIKE 'NOVO%')")
            Next
        End Try
    End Sub

    ''' <summary>
    ''' Eventos: a click on the folder of the users opens it, and the first click on a condition (a user) takes it out of
    ''' the events shown (its picture changes).
    ''' </summary>
    <Fact>
    Public Sub EventosFirstClickOnAConditionChangesIt()
        Dim imagem As String = ""
        QuandoAbrir("frmEventos",
                    Sub(tela)
                        Dim arvore As TreeView = DirectCast(tela, frmEventos).tvwEventos
                        Clica(arvore, arvore.Nodes.Find("Usuários", True)(0).Bounds)
                        Dim usuario = DirectCast(arvore.Nodes.Find("Usuário: ADMIN", True)(0), VBLibrary.VB6Node)
                        Clica(arvore, usuario.Bounds)
                        imagem = CStr(usuario.Image)
                        XDoTool("windowfocus --sync " & tela.Handle.ToInt64() & " key Escape")
                    End Sub)
        AbreMenu("mnuSuporte", "mnuEventos")
        Assert.Empty(TorravoPCSessao.Falhas)
        Assert.Equal("2", imagem)
    End Sub

    ''' <summary>Relatórios Customizados opens the report manager (020's ReportWindow, found by its ProgId).</summary>
    <Fact>
    Public Sub RelatoriosCustomizadosOpensTheReportManager()
        Dim titulo As String = Nothing
        QuandoAbrir("MainWindow",
                    Sub(janela)
                        titulo = janela.Text
                        XDoTool("windowfocus --sync " & janela.Handle.ToInt64() & " key Escape")
                    End Sub)
        AbreMenu("mnuSuporte", "mnuRelatoriosCustomizados")
        Assert.True(titulo IsNot Nothing, String.Join(" | ", TorravoPCSessao.Mensagens))
        Assert.Empty(TorravoPCSessao.Falhas)
    End Sub

    ''' <summary>
    ''' Suporte › Programas Externos › Adicionar Programa: Return on Adicionar novo..., a name and a command line typed into their fields,
    ''' Grava; after a restart the program shows in the submenu.
    ''' </summary>
    <Fact>
    Public Sub ProgramaExternoAddedShowsInTheMenuAfterARestart()
        QuandoAbrir("frmProgramasExternos",
                    Sub(lista)
                        QuandoAbrir("frmManutencaoProgramaExterno",
                                    Sub(tela)
                                        Clica(tela.Controls.Find("mskNome", True)(0))
                                        XDoTool("type --delay 20 Editor")
                                        Clica(tela.Controls.Find("mskLinhaComando", True)(0))
                                        XDoTool("type --delay 20 mousepad")
                                        Clica(Botao(tela, "Grava"))
                                    End Sub)
                        XDoTool("windowfocus --sync " & lista.Handle.ToInt64() & " key Return")
                        XDoTool("windowfocus --sync " & lista.Handle.ToInt64() & " key Escape")
                    End Sub)
        Try
            AbreMenu("mnuSuporte", "mnuProgramasExternos")
            Clica(TorravoPCSessao.Menu("mnuProgramaExterno_000").Owner, TorravoPCSessao.Menu("mnuProgramaExterno_000").Bounds)
            Assert.Empty(TorravoPCSessao.Falhas)
            TorravoPCSessao.Fecha()
            TorravoPCSessao.Abre()
            AbreMenu("mnuSuporte", "mnuProgramasExternos")
            Dim programa As ToolStripMenuItem = TorravoPCSessao.Menu("mnuProgramaExterno_002")
            Assert.True(programa.Visible, programa.Text)
            Assert.Equal("&1 - Editor", programa.Text)
            Clica(TorravoPCSessao.Menu("mnuSuporte").Owner, TorravoPCSessao.Menu("mnuSuporte").Bounds)
        Finally
            Sql("DELETE FROM ProgramaExterno WHERE dsProgramaExterno = 'Editor'")
        End Try
    End Sub

    ''' <summary>
    ''' Definição de Relatórios, the X focus elsewhere (on the desktop: no window manager gives it to the screen clicked):
    ''' a click on the button of Código opens its lookup (Consulta de Relatórios) with no error window; Esc closes the
    ''' lookup, then the screen. A tick presses OK on an error window (it may show again at once), else Esc on the lookup.
    ''' </summary>
    <Fact>
    Public Sub DefinicaoDeRelatoriosOpensItsLookupWithoutError()
        Dim erros As New List(Of String), consulta As String = Nothing
        Dim vigia As New Timer With {.Interval = 300}
        _relogios.Add(vigia)
        AddHandler vigia.Tick,
            Sub()
                Dim abertas = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToList()
                Dim erro As Form = abertas.FirstOrDefault(Function(f) f.GetType().Name = "frmDetalhesExcecao")
                Dim lista As Form = abertas.FirstOrDefault(Function(f) f.GetType().Name = "frmConsultaTabela")
                If erro IsNot Nothing Then
                    erros.Add(erro.Controls.Find("rtbMensagem", True)(0).Text)
                    erro.BeginInvoke(New Action(AddressOf DirectCast(erro.Controls.Find("cmdOK", True)(0), Button).PerformClick))
                ElseIf lista IsNot Nothing Then
                    consulta = lista.Text
                    Process.Start(New ProcessStartInfo("xdotool", "windowfocus --sync " & lista.Handle.ToInt64() & " key Escape") With {.UseShellExecute = False})
                End If
            End Sub
        vigia.Start()
        QuandoAbrir("frmDefinicaoRelatorio",
                    Sub(tela)
                        Dim botao As Control = tela.Controls.Find("mskCodigo", True)(0).Controls.Find("cmdHelpButton", False)(0)
                        Dim ponto As Point = botao.PointToScreen(New Point(botao.Width \ 2, botao.Height \ 2))
                        XDoTool("search --maxdepth 0 --name """" windowfocus %1 mousemove " & ponto.X & " " & ponto.Y & " click 1")
                        XDoTool("windowfocus --sync " & tela.Handle.ToInt64() & " key Escape")
                    End Sub)
        AbreMenu("mnuSuporte", "mnuDefinicaoRelatorio")
        Assert.Equal("Consulta de Relatórios", consulta)
        Assert.True(erros.Count = 0, String.Join(vbLf, erros))
        Assert.Empty(TorravoPCSessao.Falhas)
    End Sub

    ''' <summary>
    ''' Localizar (Ctrl+Q): "assunto" lists Tabelas' Assunto and Gráficos' Processos por Assunto below the box, a row of
    ''' 38 pixels each; a click on the second row opens Processos por Assunto, whose first field then takes the date typed
    ''' (the keys run through the program's message loop, Application.Run, as PC.exe's).
    ''' </summary>
    <Fact>
    Public Sub LocalizarOpensTheSecondResultWithAClick()
        Dim mdi As Form = TorravoPCSessao.Principal
        Dim busca = DirectCast(mdi.Controls.OfType(Of MenuStrip)().First().Items("mnuPesquisaMenus"), ToolStripControlHost)
        Dim linha As Point = busca.Control.PointToScreen(New Point(20, busca.Height + 38 + 19))
        Dim tela As Form = Nothing, inicio As Object = Nothing, laco As New ApplicationContext(mdi), fim As Date = Now.AddSeconds(20)
        Using relogio As New Timer With {.Interval = 200}
            AddHandler relogio.Tick,
                Sub()
                    If tela Is Nothing Then
                        tela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmGProcessosPorAssunto" AndAlso f.Visible)
                        If tela IsNot Nothing Then
                            relogio.Stop()
                            inicio = tela.Controls.Find("mskDtInicio", True)(0)
                            If TorravoPCSessao.Desenhada(tela, 5) AndAlso TorravoPCSessao.Espera(Function() CBool(inicio.ContainsFocus), 5) Then Process.Start(New ProcessStartInfo("xdotool", "windowfocus --sync " & mdi.Handle.ToInt64() & " type --delay 20 01012024") With {.UseShellExecute = False}).Dispose()
                            relogio.Start()
                        End If
                    End If
                    If (inicio IsNot Nothing AndAlso CStr(inicio.Text).Contains("2024")) OrElse Now > fim Then laco.ExitThread()
                End Sub
            relogio.Start()
            Process.Start(New ProcessStartInfo("sh", "-c ""xdotool windowfocus --sync " & mdi.Handle.ToInt64() & " key ctrl+q type --delay 20 assunto; xdotool mousemove " & linha.X & " " & linha.Y & " click 1""") With {.UseShellExecute = False}).Dispose()
            Application.Run(laco)
        End Using
        laco.MainForm = Nothing
        Assert.NotNull(tela)
        Assert.Contains("2024", CStr(inicio.Text))
        Assert.Empty(TorravoPCSessao.Falhas)
        TorravoPCSessao.FechaTela(tela)
    End Sub

    ''' <summary>
    ''' Localizar (Ctrl+Q) by the keys: "assunto", Down, Down, Return opens the second result, Processos por Assunto. The
    ''' keys run through the program's message loop (Application.Run), where Mono gives the open list the keys first.
    ''' </summary>
    <Fact>
    Public Sub LocalizarOpensTheSecondResultWithTheArrowKeys()
        Dim mdi As Form = TorravoPCSessao.Principal
        ' The loop's context names the main window, as PC.exe's does: Mono posts the loop's end to the context's main form,
        ' else to a hidden window of the thread that first used Windows Forms, another test's thread maybe (the loop then
        ' never ended).
        Dim tela As Form = Nothing, laco As New ApplicationContext(mdi), fim As Date = Now.AddSeconds(20)
        Using relogio As New Timer With {.Interval = 200}
            AddHandler relogio.Tick,
                Sub()
                    tela = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmGProcessosPorAssunto" AndAlso f.Visible)
                    If tela IsNot Nothing OrElse Now > fim Then laco.ExitThread()
                End Sub
            relogio.Start()
            Process.Start(New ProcessStartInfo("sh", "-c ""xdotool windowfocus --sync " & mdi.Handle.ToInt64() & " key ctrl+q type --delay 20 assunto; xdotool sleep 0.5 key Down Down Return""") With {.UseShellExecute = False}).Dispose()
            Application.Run(laco)
        End Using
        laco.MainForm = Nothing
        Assert.NotNull(tela)
        Assert.Empty(TorravoPCSessao.Falhas)
        TorravoPCSessao.FechaTela(tela)
    End Sub

    ''' <summary>
    ''' Localizar (Ctrl+Q): "custas" lists its results; Escape closes the list and a second Escape gives the box back its
    ''' "Localizar (Ctrl+Q)", with no question of the main window ("Confirma a saída do sistema?"); the next Ctrl+Q then
    ''' searches for the new word alone ("assunto"). The keys run through the program's message loop (Application.Run).
    ''' </summary>
    <Fact>
    Public Sub LocalizarTakesItsTextBackWithTheSecondEscape()
        Dim mdi As Form = TorravoPCSessao.Principal
        Dim busca = DirectCast(mdi.Controls.OfType(Of MenuStrip)().First().Items("mnuPesquisaMenus"), ToolStripControlHost)
        Dim lista = DirectCast(busca.GetType().GetProperty("m_dropDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(busca), ToolStripDropDown)
        Dim perguntas As New List(Of String), texto As String = Nothing, passo As Integer, laco As New ApplicationContext(mdi), fim As Date = Now.AddSeconds(20)
        Dim tecla = Sub(teclas As String) TorravoPCSessao.Pressiona(mdi, teclas)
        Using relogio As New Timer With {.Interval = 200}
            AddHandler relogio.Tick,
                Sub()
                    Dim caixa As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name.Contains("MessageBox"))
                    If caixa IsNot Nothing Then
                        perguntas.Add(caixa.Text)
                        caixa.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "No").PerformClick()
                    ElseIf lista.Visible AndAlso (passo = 0 AndAlso busca.Text = "custas" OrElse passo = 3 AndAlso busca.Text.Contains("assunto")) Then
                        If passo = 3 Then texto = busca.Text
                        passo += 1 : tecla("key Escape")
                    ElseIf passo = 1 AndAlso Not lista.Visible Then
                        passo = 2 : tecla("key Escape")
                    ElseIf passo = 2 AndAlso busca.Text = "Localizar (Ctrl+Q)" Then
                        passo = 3 : tecla("key ctrl+q type --delay 20 assunto")
                    End If
                    If (passo = 4 AndAlso Not lista.Visible) OrElse Now > fim Then laco.ExitThread()
                End Sub
            relogio.Start()
            tecla("key ctrl+q type --delay 20 custas")
            Application.Run(laco)
        End Using
        laco.MainForm = Nothing
        Assert.Equal("assunto", If(texto, busca.Text))
        Assert.Empty(perguntas)
        Assert.Empty(TorravoPCSessao.Falhas)
    End Sub

    ''' <summary>Ajuda › Sobre opens at its designed size (476 × 527, the size of its picture).</summary>
    <Fact>
    Public Sub SobreOpensAtItsDesignedSize()
        Dim tamanho As Size
        QuandoAbrir("frmSobre",
                    Sub(janela)
                        tamanho = janela.Size
                        TorravoPCSessao.Pressiona(janela, "key Escape")
                    End Sub)
        AbreMenu("mnuAjuda", "mnuSobre")
        Assert.Empty(TorravoPCSessao.Falhas)
        Assert.Equal(New Size(476, 527), tamanho)
    End Sub

    ''' <summary>
    ''' Ajuda › Sobre first thing after the login (no control of the main window has the focus), in the program's message
    ''' loop, closed by Escape typed into the main window, which keeps the X focus: the main window then takes the keys with
    ''' no click, Ctrl+Q and "assunto" list Localizar's results (Escape then closes the list).
    ''' </summary>
    <Fact>
    Public Sub MainWindowTakesTheKeysAfterSobre()
        Dim mdi As Form = TorravoPCSessao.Principal
        Dim busca = DirectCast(mdi.Controls.OfType(Of MenuStrip)().First().Items("mnuPesquisaMenus"), ToolStripControlHost)
        Dim lista = DirectCast(busca.GetType().GetProperty("m_dropDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(busca), ToolStripDropDown)
        QuandoAbrir("frmSobre", Sub(janela) TorravoPCSessao.Pressiona(mdi, "key Escape"))
        Dim passo As Integer, laco As New ApplicationContext(mdi), fim As Date = Now.AddSeconds(30)
        Using relogio As New Timer With {.Interval = 200}
            AddHandler relogio.Tick,
                Sub()
                    If passo = 0 Then
                        passo = 1 : AbreMenu("mnuAjuda", "mnuSobre")
                        passo = 2 : TorravoPCSessao.Pressiona(mdi, "key ctrl+q type --delay 20 assunto")
                    ElseIf passo = 2 AndAlso lista.Visible AndAlso busca.Text = "assunto" Then
                        passo = 3 : TorravoPCSessao.Pressiona(mdi, "key Escape")
                    End If
                    If (passo = 3 AndAlso Not lista.Visible) OrElse Now > fim Then laco.ExitThread()
                End Sub
            relogio.Start()
            Application.Run(laco)
        End Using
        laco.MainForm = Nothing
        Assert.Empty(TorravoPCSessao.Falhas)
        Assert.True(passo = 3, "Localizar: " & busca.Text)
    End Sub

    ''' <summary>
    ''' Consultas › GOVBR AR - Módulo Consulta, no ARCETIL.INI yet: in the dialog asking for CONSULTA.EXE's folder, a double
    ''' click on the folder holding it (the stand-in stubs/Consulta), then OK: the folder goes into ARCETIL.INI beside the
    ''' program and the module is started for the session's user.
    ''' </summary>
    <Fact>
    Public Sub ModuloConsultaSavesTheFolderChosenAndStartsIt()
        ModuloConsulta(Sub(dialogo) Clica(dialogo.Controls.Find("cmdOK", True)(0)))
    End Sub

    ''' <summary>
    ''' The same, OK pressed by its access key, Alt+O (through the dialog's own loop, its window with the X focus): the
    ''' folder is saved and the module started as by a click. The keys come up once the dialog is gone, in the main window
    ''' that then has the focus, as its user's do (Mono drops the key releases that reach a window it has destroyed, and then
    ''' holds Alt down for every later key).
    ''' </summary>
    <Fact>
    Public Sub ModuloConsultaTakesOKsAccessKey()
        ModuloConsulta(Sub(dialogo) Process.Start(New ProcessStartInfo("xdotool", "windowfocus --sync " & dialogo.Handle.ToInt64() & " keydown alt+o") With {.UseShellExecute = False}).Dispose(),
                       Sub() XDoTool("windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64() & " keyup alt+o"))
    End Sub

    ''' <summary>Módulo Consulta with no ARCETIL.INI: the module's folder chosen in the dialog, which ok closes (then fechado runs).</summary>
    Private Shared Sub ModuloConsulta(ok As Action(Of Form), Optional fechado As Action = Nothing)
        ' The module's folder near the top of the temporary folder's list (the scroll bar's arrow reaches it soon).
        Dim pasta As String = TorravoPCSessao.Sessao.Pasta, modulo As String = Path.Combine(Path.GetTempPath(), "0AR" & Guid.NewGuid().ToString("N").Substring(0, 8)), atual As String = Environment.CurrentDirectory
        Dim ini As String = Path.Combine(VisualBasic6_Support.App6.Path, "ARCETIL.INI")
        Directory.CreateDirectory(modulo)
        File.Copy(Path.Combine(Path.GetDirectoryName(GetType(TorravoPCMenuTests).Assembly.Location), "..", "..", "..", "..", "stubs", "Consulta", "CONSULTA.EXE"), Path.Combine(modulo, "CONSULTA.EXE"))
        Environment.CurrentDirectory = pasta
        QuandoAbrir("frmCaminhoArquivo",
                    Sub(dialogo)
                        Dim pastas = DirectCast(dialogo.Controls.Find("dirDiretorio", True)(0), ListBox)
                        Clica(dialogo.Controls.Find("drvUnidade", True)(0))
                        XDoTool("key Down")
                        ' From the drive's root, a double click on each folder of the way, brought into sight with the scroll bar's arrow.
                        For Each nome In modulo.Split("/"c).Skip(1)
                            Dim flecha As Point = pastas.PointToScreen(New Point(pastas.ClientSize.Width - 8, pastas.ClientSize.Height - 8))
                            XDoTool("mousemove " & flecha.X & " " & flecha.Y)
                            Do While pastas.GetItemRectangle(pastas.Items.IndexOf(nome)).Bottom > pastas.ClientSize.Height
                                XDoTool("click 1")
                            Loop
                            Dim linha As Rectangle = pastas.GetItemRectangle(pastas.Items.IndexOf(nome))
                            Dim ponto As Point = pastas.PointToScreen(New Point(linha.X + linha.Width \ 2, linha.Y + linha.Height \ 2))
                            XDoTool("mousemove " & ponto.X & " " & ponto.Y & " click --repeat 2 --delay 100 1")
                        Next
                        ok(dialogo)
                    End Sub)
        Try
            AbreMenu("mnuConsulta", "mnuConArrecadacao")
            Assert.Empty(TorravoPCSessao.Falhas)
            Assert.Equal("PATH=" & modulo, File.ReadAllLines(ini).Last())
            Assert.True(TorravoPCSessao.Espera(Function() File.Exists(Path.Combine(pasta, "CONSULTA.LOG")), 10), String.Join(" | ", TorravoPCSessao.Mensagens))
            Assert.Equal({"ADMIN"}, File.ReadAllLines(Path.Combine(pasta, "CONSULTA.LOG")))
        Finally
            fechado?.Invoke()
            Environment.CurrentDirectory = atual
            File.Delete(ini)
            Directory.Delete(modulo, True)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Main's version control on a database one version older (5.21.01.02), the conversion said Yes to: the database is
    ''' stamped 5.22.01.01 and the summary PCCONVER.TXT opens in the text viewer (notepad.exe, stubs/Notepad on the PATH),
    ''' with no error, and the progress window goes.
    ''' </summary>
    <Fact>
    Public Sub ConversionOpensItsSummaryInTheTextViewer()
        Dim resumo As String = VisualBasic6_Support.App6.Path & "/PCCONVER.TXT", mensagens As Integer = TorravoPCSessao.Mensagens.Count
        Sql("UPDATE Parametros SET NrVersao = 5210102")
        Try
            Using visor As New TorravoPCSessao.Visor
                TorravoPCSessao.Chama("modPCPROJET", "funControleVersao", True, 0)
                Assert.Equal({resumo}, visor.Abertos())
            End Using
            Assert.Equal(5220101, CInt(Sql("SELECT NrVersao FROM Parametros")))
            ' The conversion's question only.
            Assert.Equal(mensagens + 1, TorravoPCSessao.Mensagens.Count)
            Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) f.Visible AndAlso f.Text = "Atualização de versões")
        Finally
            Sql("UPDATE Parametros SET NrVersao = 5220101")
            File.Delete(resumo)
        End Try
    End Sub

End Class
