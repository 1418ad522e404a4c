Imports System.Data.SqlClient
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

End Class
