Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' 019's main window behind the licence check (TorravoPCSessao): mdiPrincipal shows its menu groups, and one item of
''' each group (Tabelas, Manutenções, Consultas, Relatórios, Gráficos, Integrações, Suporte) opens its screen.
''' </summary>
Public Class TorravoPCMenuTests
    Implements IDisposable

    Public Sub New()
        TorravoPCSessao.Abre()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TorravoPCSessao.Fecha()
    End Sub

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

End Class
