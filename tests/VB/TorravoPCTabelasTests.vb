Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' 019's Tabelas screens and its parameters screens behind the licence check (TorravoPCSessao), each opened from
''' mdiPrincipal's menu and driven through its button bar on the SQL Server replacement: a code typed and left loads
''' the row, Grava inserts or updates, Exclui deletes (or is refused where the code is in use), the look-up on the code
''' field (frmConsultaTabela) brings a row back, Limpa clears, an empty required field is refused with the field's
''' own warning. Rows made here use codes 910-919 (the fields take three digits) or 9100-9199 and the states QA, QB,
''' QM, QX; the parameters screen (frmCustomizacao) saves ParametroSistema, and Nível de Sigilo needs ParametroSAJ:
''' those tables are put back as they were.
''' </summary>
Public Class TorravoPCTabelasTests
    Implements IDisposable

    Private tela As Object
    Private ReadOnly excecoes As New List(Of String)
    Private ReadOnly vigia As New Timer With {.Interval = 200}

    Public Sub New()
        TorravoPCSessao.Abre()
        ' An error that reaches LannoLia's exception window (modal) is noted and the window closed, so a run never waits.
        AddHandler vigia.Tick,
            Sub()
                For Each janela In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "frmDetalhesExcecao" AndAlso f.Visible).ToList()
                    Dim xml = janela.GetType().GetField("glfXml", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(janela)
                    excecoes.Add(If(xml Is Nothing, janela.Text, DirectCast(xml, Xml.XmlDocument).OuterXml))
                    janela.Close()
                Next
            End Sub
        vigia.Start()
        Application.AddMessageFilter(teclas)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        vigia.Dispose()
        Application.RemoveMessageFilter(teclas)
        TorravoPCSessao.Fecha()
        Sql("DELETE FROM TipoLogradouro WHERE cdTpLogradouro BETWEEN 9100 AND 9199")
        Sql("DELETE FROM NivelSigilo WHERE idNivelSigilo BETWEEN 910 AND 919")
        Sql("DELETE FROM TJE_NivelSigilo WHERE cdNivelSigiloTJE BETWEEN 910 AND 919")
        Sql("DELETE FROM TipoCompromisso WHERE cdCompromisso BETWEEN 910 AND 919")
        Sql("DELETE FROM Bairro WHERE cdMunicipio BETWEEN 9110 AND 9119")
        Sql("DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9110 AND 9119")
        Sql("DELETE FROM UnidadeFederacao WHERE sgUf IN ('QA', 'QB', 'QM', 'QX')")
        Sql("DELETE FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta BETWEEN 9100 AND 9199")
        Sql("DELETE FROM Fase WHERE cdFase BETWEEN 910 AND 919")
        Sql("DELETE FROM TipoCustas WHERE cdTipoCustas BETWEEN 910 AND 919")
        Sql("DELETE FROM JuizVara WHERE cdOrgao BETWEEN 910 AND 919")
        Sql("DELETE FROM Vara WHERE cdOrgao BETWEEN 910 AND 919")
        Sql("DELETE FROM Orgao WHERE cdOrgao BETWEEN 910 AND 919")
        Sql("DELETE FROM Pessoa WHERE cdPessoa = 9100")
        Sql("DELETE FROM Assunto WHERE cdArea BETWEEN 910 AND 919")
        Sql("DELETE FROM TipoAcao WHERE cdArea BETWEEN 910 AND 919")
        Sql("DELETE FROM Area WHERE cdArea BETWEEN 910 AND 919")
        Assert.Empty(excecoes)
    End Sub

#Region "Driving the screens"

    Private Shared Function Sql(comando As String, ParamArray valores As Object()) As Object
        Dim porta As String = If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        Using c As New SqlConnection("Server=127.0.0.1," & porta & ";Database=PCARCETIL;User ID=sa;Password=x;Pooling=false")
            c.Open()
            Using cmd As New SqlCommand(comando, c)
                For i = 0 To valores.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
                Next
                Dim resultado = cmd.ExecuteScalar()
                Return If(TypeOf resultado Is DBNull, Nothing, resultado)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Keys as the program's message loop takes them: Mono's Application.DoEvents hands key messages straight to the
    ''' control, while Application.Run first lets the control and its form pre-process them (Tab moves to the next
    ''' field). While no modal window runs its own loop, this does the same for the test's pumping.
    ''' </summary>
    Private Class Teclado
        Implements IMessageFilter

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If m.Msg < &H100 OrElse m.Msg > &H108 Then Return False
            If Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal) Then Return False
            Dim controle As Control = Control.FromHandle(m.HWnd)
            If controle Is Nothing Then
                ' Without a window manager the X focus stays on a closed modal window (the look-up): a key sent
                ' then goes to the field that has the focus in the active screen, where Windows would send it.
                controle = If(Form.ActiveForm?.ActiveMdiChild, Form.ActiveForm)
                While TypeOf controle Is ContainerControl AndAlso DirectCast(controle, ContainerControl).ActiveControl IsNot Nothing
                    controle = DirectCast(controle, ContainerControl).ActiveControl
                End While
                If controle Is Nothing OrElse Not controle.IsHandleCreated Then Return True
                m.HWnd = controle.Handle
            End If
            Return controle.PreProcessControlMessage(m) = PreProcessControlState.MessageProcessed
        End Function
    End Class

    Private Shared ReadOnly teclas As New Teclado

    Private Shared Sub Pausa(milissegundos As Integer)
        Dim fim As Date = Now.AddMilliseconds(milissegundos)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < fim
    End Sub

    Private Shared Sub XDoTool(argumentos As String)
        Using p = Process.Start(New ProcessStartInfo("xdotool", argumentos) With {.UseShellExecute = False})
            While Not p.HasExited
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
        End Using
        Pausa(50)
    End Sub

    ''' <summary>Opens the screen as the menu item does; the main window gets the X input focus (no window manager).</summary>
    Private Sub Abre(menu As String, nome As String)
        Dim opcao As ToolStripMenuItem = CallByName(TorravoPCSessao.Principal, menu, CallType.Get)
        opcao.PerformClick()
        Dim aberta As Form = Nothing
        Assert.True(TorravoPCSessao.Espera(Function()
                                               aberta = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = nome AndAlso f.Visible)
                                               Return aberta IsNot Nothing
                                           End Function, 20), nome & ": " & String.Join(" | ", TorravoPCSessao.Mensagens))
        XDoTool("windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64())
        Pausa(200)
        tela = aberta
    End Sub

    ''' <summary>Types the text into the field and tabs out of it (the Tab key as the form handles it).</summary>
    Private Sub Digita(campo As Object, texto As String)
        DirectCast(campo, Control).Select()
        Pausa(20)
        campo.Text = texto
        If Form.ActiveForm Is Nothing Then XDoTool("windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64())
        SendKeys.SendWait("{TAB}")
        Pausa(100)
    End Sub

    Private Sub Botao(nome As String)
        tela.sbbButtonBar.Buttons(nome).Execute()
        Pausa(300)
    End Sub

    ''' <summary>The field's own warning for an empty required field (BravoVex.Requires: the box turns pink).</summary>
    Private Shared Function Obrigatorio(campo As Object) As Boolean
        Return DirectCast(campo, Control).Controls.OfType(Of TextBox)().Any(Function(t) t.BackColor = Color.LightPink)
    End Function

    ''' <summary>
    ''' Presses the field's look-up button; in the look-up (frmConsultaTabela, modal) picks the row whose column
    ''' holds the value and confirms it.
    ''' </summary>
    Private Sub Consulta(campo As Object, valor As String)
        Dim escolheu As Boolean = False
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick,
            Sub()
                Dim consulta As Object = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmConsultaTabela" AndAlso f.Visible)
                If consulta Is Nothing Then Exit Sub
                relogio.Stop()
                Dim grade As Object = consulta.trgLista
                For linha = 1 To CInt(grade.Rows)
                    grade.RowIndex = linha
                    For coluna As Short = 1 To CShort(grade.Columns)
                        If Trim(CStr(grade.ColumnText(coluna))) = valor Then escolheu = True
                    Next
                    If escolheu Then Exit For
                Next
                If Not escolheu Then grade.RowIndex = 0
                consulta.cmdBtnOk.PerformClick()
                If consulta.Visible Then consulta.Close()
            End Sub
        relogio.Start()
        Dim botao As Control = DirectCast(campo, Control).Controls.Cast(Of Control)().First(Function(c) TypeOf c Is PrilaLio.SUFocuslessButton)
        DirectCast(campo, Control).Select()
        botao.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(botao, {EventArgs.Empty})
        Assert.True(TorravoPCSessao.Espera(Function() Not relogio.Enabled, 10), "the look-up did not open")
        relogio.Dispose()
        Pausa(300)
        Assert.True(escolheu, "look-up without " & valor)
    End Sub

    Private Function NovaMensagem(antes As Integer) As String
        Return String.Join(" | ", TorravoPCSessao.Mensagens.Skip(antes))
    End Function

#End Region

    <Fact>
    Public Sub AreaKeepsItsRowsAndRefusesDeletingTheAreaOfTheParameters()
        Sql("DELETE FROM Area WHERE cdArea BETWEEN 910 AND 919")
        Abre("mnuArqTabArea", "frmArea")

        ' An empty description is refused with the field's warning.
        Digita(tela.mskCdArea, "910")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsArea))
        Assert.Null(Sql("SELECT dsArea FROM Area WHERE cdArea = 910"))

        Digita(tela.mskdsArea, "fiscal de teste")
        Botao("Grava")
        Assert.Equal("Fiscal de teste", Sql("SELECT dsArea FROM Area WHERE cdArea = 910"))
        Digita(tela.mskCdArea, "911")
        Digita(tela.mskdsArea, "Trabalhista de teste")
        Botao("Grava")
        Assert.Equal("Trabalhista de teste", Sql("SELECT dsArea FROM Area WHERE cdArea = 911"))

        ' The look-up brings the first back; Grava updates it.
        Consulta(tela.mskCdArea, "910")
        Assert.Equal("Fiscal de teste", tela.mskdsArea.Text)
        Digita(tela.mskdsArea, "Fiscal alterada")
        Botao("Grava")
        Assert.Equal("Fiscal alterada", Sql("SELECT dsArea FROM Area WHERE cdArea = 910"))

        ' Limpa clears and proposes the next code.
        Digita(tela.mskCdArea, "911")
        Assert.Equal("Trabalhista de teste", tela.mskdsArea.Text)
        Botao("Limpa")
        Assert.Equal("", tela.mskdsArea.Text)

        ' Exclui deletes the second; the area of the system's parameters stays.
        Digita(tela.mskCdArea, "911")
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsArea FROM Area WHERE cdArea = 911"))
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        UsaNosParametros("cdAreaExecucaoFiscal", 910,
                         Sub()
                             Digita(tela.mskCdArea, "910")
                             Botao("Exclui")
                         End Sub)
        Assert.Contains("Exclusão não permitida", NovaMensagem(mensagens))
        Assert.NotNull(Sql("SELECT dsArea FROM Area WHERE cdArea = 910"))
    End Sub

    <Fact>
    Public Sub TipoAcaoKeepsTheTypesOfAnAreaAndRefusesDeletingTheTypeOfTheParameters()
        Sql("DELETE FROM TipoAcao WHERE cdArea BETWEEN 910 AND 919")
        Sql("DELETE FROM Area WHERE cdArea BETWEEN 910 AND 919")
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (912, @p0)", "Area de teste")
        Abre("mnuArqTabTipo", "frmTipoAcao")

        ' An empty description is refused.
        Digita(tela.mskCdArea, "912")
        Digita(tela.mskCdTipo, "1")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsTipoAcao))
        Assert.Null(Sql("SELECT dsTipoAcao FROM TipoAcao WHERE cdArea = 912 AND cdTipoAcao = 1"))

        Digita(tela.mskdsTipoAcao, "Execução de teste")
        Botao("Grava")
        Assert.Equal("Execução de teste", Sql("SELECT dsTipoAcao FROM TipoAcao WHERE cdArea = 912 AND cdTipoAcao = 1"))
        Digita(tela.mskCdArea, "912")
        Digita(tela.mskCdTipo, "2")
        Digita(tela.mskdsTipoAcao, "Cobrança de teste")
        Botao("Grava")
        Assert.Equal("Cobrança de teste", Sql("SELECT dsTipoAcao FROM TipoAcao WHERE cdArea = 912 AND cdTipoAcao = 2"))

        ' A type typed and left loads its row; Exclui deletes it.
        Digita(tela.mskCdArea, "912")
        Digita(tela.mskCdTipo, "2")
        Assert.Equal("Cobrança de teste", tela.mskdsTipoAcao.Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsTipoAcao FROM TipoAcao WHERE cdArea = 912 AND cdTipoAcao = 2"))

        ' The type of the system's parameters stays.
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        UsaNosParametros("cdAreaExecucaoFiscal", 912,
                         Sub() UsaNosParametros("cdTipoAcaoExecucaoFiscal", 1,
                                                Sub()
                                                    Digita(tela.mskCdArea, "912")
                                                    Digita(tela.mskCdTipo, "1")
                                                    Botao("Exclui")
                                                End Sub))
        Assert.Contains("Exclusão não permitida", NovaMensagem(mensagens))
        Assert.NotNull(Sql("SELECT dsTipoAcao FROM TipoAcao WHERE cdArea = 912 AND cdTipoAcao = 1"))
    End Sub

    <Fact>
    Public Sub AssuntoKeepsTheSubjectsOfATypeAndRefusesDeletingTheSubjectOfTheParameters()
        Sql("DELETE FROM Assunto WHERE cdArea = 913")
        Sql("DELETE FROM TipoAcao WHERE cdArea = 913")
        Sql("DELETE FROM Area WHERE cdArea = 913")
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (913, @p0)", "Area de teste")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao) VALUES (913, 1, @p0)", "Tipo de teste")
        Abre("mnuArqTabAssunto", "frmAssunto")

        ' An empty description is refused.
        Digita(tela.mskcdArea, "913")
        Digita(tela.mskCdTipoAcao, "1")
        Digita(tela.mskCdAssunto, "1")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsAssunto))
        Assert.Null(Sql("SELECT dsAssunto FROM Assunto WHERE cdArea = 913 AND cdTipoAcao = 1 AND cdAssunto = 1"))

        Digita(tela.mskdsAssunto, "IPTU de teste")
        Botao("Grava")
        Assert.Equal("IPTU de teste", Sql("SELECT dsAssunto FROM Assunto WHERE cdArea = 913 AND cdTipoAcao = 1 AND cdAssunto = 1"))
        Digita(tela.mskcdArea, "913")
        Digita(tela.mskCdTipoAcao, "1")
        Digita(tela.mskCdAssunto, "2")
        Digita(tela.mskdsAssunto, "ISS de teste")
        Botao("Grava")
        Assert.Equal("ISS de teste", Sql("SELECT dsAssunto FROM Assunto WHERE cdArea = 913 AND cdTipoAcao = 1 AND cdAssunto = 2"))

        ' A subject typed and left loads its row; Exclui deletes it.
        Digita(tela.mskcdArea, "913")
        Digita(tela.mskCdTipoAcao, "1")
        Digita(tela.mskCdAssunto, "2")
        Assert.Equal("ISS de teste", tela.mskdsAssunto.Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsAssunto FROM Assunto WHERE cdArea = 913 AND cdTipoAcao = 1 AND cdAssunto = 2"))

        ' The subject of the system's parameters stays.
        Botao("Limpa")
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        UsaNosParametros("cdAreaExecucaoFiscal", 913,
                         Sub() UsaNosParametros("cdTipoAcaoExecucaoFiscal", 1,
                                                Sub() UsaNosParametros("cdAssuntoExecucaoFiscal", 1,
                                                                       Sub()
                                                                           Digita(tela.mskcdArea, "913")
                                                                           Digita(tela.mskCdTipoAcao, "1")
                                                                           Digita(tela.mskCdAssunto, "1")
                                                                           Botao("Exclui")
                                                                       End Sub)))
        Assert.Contains("Exclusão não permitida", NovaMensagem(mensagens))
        Assert.NotNull(Sql("SELECT dsAssunto FROM Assunto WHERE cdArea = 913 AND cdTipoAcao = 1 AND cdAssunto = 1"))
    End Sub

    <Fact>
    Public Sub OrgaoKeepsItsRowsAndRefusesAnEmptyInstance()
        Sql("DELETE FROM Orgao WHERE cdOrgao BETWEEN 914 AND 915")
        Abre("mnuArqTabOrgao", "frmOrgao")

        ' An empty description is refused with the field's warning, an empty instance with the program's message.
        Digita(tela.mskcdOrgao, "914")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsOrgao))
        Digita(tela.mskdsOrgao, "Foro de teste")
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        Botao("Grava")
        Assert.Contains("Este campo tem conteúdo obrigatório.", NovaMensagem(mensagens))
        Assert.Null(Sql("SELECT dsOrgao FROM Orgao WHERE cdOrgao = 914"))

        tela.cmbnrInstancia.ListIndex = 1
        Botao("Grava")
        Assert.Equal(2, CInt(Sql("SELECT nrInstancia FROM Orgao WHERE cdOrgao = 914 AND dsOrgao = @p0", "Foro de teste")))
        Digita(tela.mskcdOrgao, "915")
        Digita(tela.mskdsOrgao, "Tribunal de teste")
        tela.cmbnrInstancia.ListIndex = 3
        Botao("Grava")
        Assert.Equal(4, CInt(Sql("SELECT nrInstancia FROM Orgao WHERE cdOrgao = 915 AND dsOrgao = @p0", "Tribunal de teste")))

        ' A code typed and left loads its row; Exclui deletes it.
        Digita(tela.mskcdOrgao, "914")
        Assert.Equal("Foro de teste", tela.mskdsOrgao.Text)
        Assert.Equal(1, CInt(tela.cmbnrInstancia.ListIndex))
        Botao("Limpa")
        Digita(tela.mskcdOrgao, "915")
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsOrgao FROM Orgao WHERE cdOrgao = 915"))
        Assert.NotNull(Sql("SELECT dsOrgao FROM Orgao WHERE cdOrgao = 914"))
    End Sub

    <Fact>
    Public Sub VaraKeepsTheDivisionsOfAnOrgaoWithTheirJudges()
        Sql("DELETE FROM JuizVara WHERE cdOrgao = 916")
        Sql("DELETE FROM Vara WHERE cdOrgao = 916")
        Sql("DELETE FROM Orgao WHERE cdOrgao = 916")
        Sql("DELETE FROM Pessoa WHERE cdPessoa = 9100")
        Sql("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia) VALUES (916, @p0, 1)", "Foro de teste")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, inJuiz) VALUES (9100, @p0, 'S')", "Juiz de teste")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara) VALUES (916, 9102, @p0)", "Vara com juiz")
        Sql("INSERT INTO JuizVara (cdOrgao, cdVara, cdPessoa) VALUES (916, 9102, 9100)")
        Abre("mnuArqTabVara", "frmVara")

        ' An empty description is refused.
        Digita(tela.mskcdOrgao, "916")
        Digita(tela.mskcdVara, "9100")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsVara))
        Assert.Null(Sql("SELECT dsVara FROM Vara WHERE cdOrgao = 916 AND cdVara = 9100"))

        Digita(tela.mskdsVara, "Primeira vara de teste")
        Botao("Grava")
        Assert.Equal("Primeira vara de teste", Sql("SELECT dsVara FROM Vara WHERE cdOrgao = 916 AND cdVara = 9100"))
        Digita(tela.mskcdOrgao, "916")
        Digita(tela.mskcdVara, "9101")
        Digita(tela.mskdsVara, "Segunda vara de teste")
        Botao("Grava")
        Assert.Equal("Segunda vara de teste", Sql("SELECT dsVara FROM Vara WHERE cdOrgao = 916 AND cdVara = 9101"))

        ' A division typed and left loads its row and its judges; Grava updates it and keeps them.
        Digita(tela.mskcdOrgao, "916")
        Digita(tela.mskcdVara, "9102")
        Assert.Equal("Vara com juiz", tela.mskdsVara.Text)
        Assert.Equal(1, CInt(tela.trgJuiz.Rows))
        Digita(tela.mskdsVara, "Vara com juiz alterada")
        Botao("Grava")
        Assert.Equal("Vara com juiz alterada", Sql("SELECT dsVara FROM Vara WHERE cdOrgao = 916 AND cdVara = 9102"))
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM JuizVara WHERE cdOrgao = 916 AND cdVara = 9102 AND cdPessoa = 9100")))

        ' Exclui deletes the division with its judges.
        Digita(tela.mskcdOrgao, "916")
        Digita(tela.mskcdVara, "9102")
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsVara FROM Vara WHERE cdOrgao = 916 AND cdVara = 9102"))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM JuizVara WHERE cdOrgao = 916")))
    End Sub

    <Fact>
    Public Sub FaseKeepsItsRows()
        MantemTabela("mnuArqTabFases", "frmFase", "mskCdFase", "mskdsfase", "Fase", "cdFase", "dsFase")
    End Sub

    <Fact>
    Public Sub TipoCustasKeepsItsRows()
        MantemTabela("mnuArqTabCustas", "frmTipoCustas", "mskCdTipoCustas", "mskdsTipoCustas", "TipoCustas", "cdTipoCustas", "dsTipoCustas")
    End Sub

    ''' <summary>
    ''' A table of a code and a description through its screen: an empty description refused, two rows saved, the
    ''' first loaded by its code and changed, the second deleted (codes 917 and 918).
    ''' </summary>
    Private Sub MantemTabela(menu As String, nome As String, campoCodigo As String, campoDescricao As String,
                             tabela As String, colunaCodigo As String, colunaDescricao As String)
        Dim leitura As String = "SELECT " & colunaDescricao & " FROM " & tabela & " WHERE " & colunaCodigo & " = @p0"
        Sql("DELETE FROM " & tabela & " WHERE " & colunaCodigo & " BETWEEN 917 AND 918")
        Abre(menu, nome)
        Dim codigo As Object = CallByName(tela, campoCodigo, CallType.Get)
        Dim descricao As Object = CallByName(tela, campoDescricao, CallType.Get)

        Digita(codigo, "917")
        Botao("Grava")
        Assert.True(Obrigatorio(descricao))
        Assert.Null(Sql(leitura, 917))

        Digita(descricao, "Primeira de teste")
        Botao("Grava")
        Assert.Equal("Primeira de teste", Sql(leitura, 917))
        Digita(codigo, "918")
        Digita(descricao, "Segunda de teste")
        Botao("Grava")
        Assert.Equal("Segunda de teste", Sql(leitura, 918))

        Digita(codigo, "917")
        Assert.Equal("Primeira de teste", descricao.Text)
        Digita(descricao, "Primeira alterada")
        Botao("Grava")
        Assert.Equal("Primeira alterada", Sql(leitura, 917))

        Digita(codigo, "918")
        Botao("Exclui")
        Assert.Null(Sql(leitura, 918))
    End Sub

    <Fact>
    Public Sub TipoPrefixoPastaKeepsItsRowsAndLocksThePrefixOfAProcess()
        Sql("DELETE FROM Processo WHERE cdProcesso = 9190")
        Sql("DELETE FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta BETWEEN 9170 AND 9171")
        Abre("mnuTipoPrefixoPasta", "frmTipoPrefixoPasta")

        ' An empty prefix is refused.
        Digita(tela.mskcdTipoPrefixoPasta, "9170")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsTipoPrefixoPasta))
        Assert.Null(Sql("SELECT dsTipoPrefixoPasta FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta = 9170"))

        Digita(tela.mskdsTipoPrefixoPasta, "pre")
        Botao("Grava")
        Assert.Equal("Pre", Sql("SELECT dsTipoPrefixoPasta FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta = 9170"))
        Digita(tela.mskcdTipoPrefixoPasta, "9171")
        Digita(tela.mskdsTipoPrefixoPasta, "Sec")
        Botao("Grava")
        Assert.Equal("Sec", Sql("SELECT dsTipoPrefixoPasta FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta = 9171"))

        Digita(tela.mskcdTipoPrefixoPasta, "9171")
        Assert.Equal("Sec", tela.mskdsTipoPrefixoPasta.Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsTipoPrefixoPasta FROM TipoPrefixoPasta WHERE cdTipoPrefixoPasta = 9171"))

        ' The prefix of a process can be neither changed nor deleted.
        Sql("INSERT INTO Processo (cdProcesso, cdTipoPrefixoPasta) VALUES (9190, 9170)")
        Try
            Dim mensagens = TorravoPCSessao.Mensagens.Count
            Digita(tela.mskcdTipoPrefixoPasta, "9170")
            Assert.Contains("Existe(m) processo(s) que utiliza(m) este prefixo.", NovaMensagem(mensagens))
            Assert.False(CBool(tela.sbbButtonBar.ButtonEnabled("Exclui")))
            Assert.False(CBool(tela.mskdsTipoPrefixoPasta.Enabled))
        Finally
            Sql("DELETE FROM Processo WHERE cdProcesso = 9190")
        End Try
    End Sub

    <Fact>
    Public Sub UnidadeFederacaoKeepsItsRows()
        Sql("DELETE FROM UnidadeFederacao WHERE sgUf IN ('QA', 'QB')")
        Abre("mnuArqTabLocUF", "frmUnidadeFederacao")

        ' The abbreviation is upper-cased; an empty name is refused.
        Digita(tela.msksguf, "qa")
        Assert.Equal("QA", tela.msksguf.Text)
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsuf))
        Assert.Null(Sql("SELECT nmUf FROM UnidadeFederacao WHERE sgUf = 'QA'"))

        Digita(tela.mskdsuf, "Estado de teste")
        Botao("Grava")
        Assert.Equal("Estado de teste", Sql("SELECT nmUf FROM UnidadeFederacao WHERE sgUf = 'QA'"))
        Digita(tela.msksguf, "QB")
        Digita(tela.mskdsuf, "Outro estado de teste")
        Botao("Grava")
        Assert.Equal("Outro estado de teste", Sql("SELECT nmUf FROM UnidadeFederacao WHERE sgUf = 'QB'"))

        Digita(tela.msksguf, "QA")
        Assert.Equal("Estado de teste", tela.mskdsuf.Text)
        Digita(tela.mskdsuf, "Estado alterado")
        Botao("Grava")
        Assert.Equal("Estado alterado", Sql("SELECT nmUf FROM UnidadeFederacao WHERE sgUf = 'QA'"))

        Digita(tela.msksguf, "QB")
        Botao("Exclui")
        Assert.Null(Sql("SELECT nmUf FROM UnidadeFederacao WHERE sgUf = 'QB'"))
    End Sub

    <Fact>
    Public Sub MunicipioKeepsItsRowsAndRefusesAnUnknownState()
        Sql("DELETE FROM Municipio WHERE cdMunicipio BETWEEN 9110 AND 9111")
        Sql("DELETE FROM UnidadeFederacao WHERE sgUf IN ('QM', 'QX')")
        Sql("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('QM', @p0)", "Estado de teste")
        Abre("mnuArqTabLocMunicipio", "frmMunicipio")

        ' An empty name is refused; a state not registered is refused with the program's message.
        Digita(tela.mskcdMunicipio, "9110")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsMunicipio))
        Digita(tela.mskdsMunicipio, "Cidade de teste")
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        Digita(tela.msksguf, "QX")
        Assert.Contains("Unidade da Federação não cadastrada!", NovaMensagem(mensagens))
        Assert.Null(Sql("SELECT nmMunicipio FROM Municipio WHERE cdMunicipio = 9110"))

        Digita(tela.msksguf, "QM")
        Botao("Grava")
        Assert.Equal("QM", Sql("SELECT sgUf FROM Municipio WHERE cdMunicipio = 9110 AND nmMunicipio = @p0", "Cidade de teste"))
        Digita(tela.mskcdMunicipio, "9111")
        Digita(tela.mskdsMunicipio, "Vila de teste")
        Digita(tela.msksguf, "QM")
        Botao("Grava")
        Assert.Equal("Vila de teste", Sql("SELECT nmMunicipio FROM Municipio WHERE cdMunicipio = 9111"))

        Digita(tela.mskcdMunicipio, "9110")
        Assert.Equal("Cidade de teste", tela.mskdsMunicipio.Text)
        Assert.Equal("QM", tela.msksguf.Text)
        Botao("Limpa")
        Digita(tela.mskcdMunicipio, "9111")
        Botao("Exclui")
        Assert.Null(Sql("SELECT nmMunicipio FROM Municipio WHERE cdMunicipio = 9111"))
    End Sub

    <Fact>
    Public Sub TipoCompromissoKeepsTheEventsOfAKind()
        Sql("DELETE FROM TipoCompromisso WHERE cdTipoCompromisso = 2 AND cdCompromisso BETWEEN 910 AND 911")
        Abre("mnuTipoCompromisso", "frmTipoCompromisso")

        ' The kind chosen and left (Audiência), an empty description is refused.
        Escolhe(tela.cmbTipoCompromisso, 1)
        Digita(tela.mskcdCompromisso, "910")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsCompromisso))
        Assert.Null(Sql("SELECT dsCompromisso FROM TipoCompromisso WHERE cdTipoCompromisso = 2 AND cdCompromisso = 910"))

        Digita(tela.mskdsCompromisso, "Audiência de teste")
        Botao("Grava")
        Assert.Equal("Audiência de teste", Sql("SELECT dsCompromisso FROM TipoCompromisso WHERE cdTipoCompromisso = 2 AND cdCompromisso = 910"))
        Escolhe(tela.cmbTipoCompromisso, 1)
        Digita(tela.mskcdCompromisso, "911")
        Digita(tela.mskdsCompromisso, "Conciliação de teste")
        Botao("Grava")
        Assert.Equal("Conciliação de teste", Sql("SELECT dsCompromisso FROM TipoCompromisso WHERE cdTipoCompromisso = 2 AND cdCompromisso = 911"))

        ' A code typed and left loads its row; Exclui deletes it.
        Escolhe(tela.cmbTipoCompromisso, 1)
        Digita(tela.mskcdCompromisso, "911")
        Assert.Equal("Conciliação de teste", tela.mskdsCompromisso.Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsCompromisso FROM TipoCompromisso WHERE cdTipoCompromisso = 2 AND cdCompromisso = 911"))
    End Sub

    ''' <summary>Chooses the list's item in the combo box and tabs out of it.</summary>
    Private Sub Escolhe(campo As Object, indice As Integer)
        DirectCast(campo, Control).Select()
        Pausa(20)
        campo.ListIndex = indice
        If Form.ActiveForm Is Nothing Then XDoTool("windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64())
        SendKeys.SendWait("{TAB}")
        Pausa(100)
    End Sub

    <Fact>
    Public Sub NivelSigiloNeedsTheTJEIntegrationAndKeepsItsRows()
        Dim parametros As DataTable = Tabela("ParametroSAJ")
        Sql("DELETE FROM NivelSigilo WHERE idNivelSigilo BETWEEN 910 AND 911")
        Sql("DELETE FROM TJE_NivelSigilo WHERE cdNivelSigiloTJE BETWEEN 910 AND 919")
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9112")
        Sql("INSERT INTO TJE_NivelSigilo (cdNivelSigiloTJE, dsNivelSigiloTJE) VALUES (910, @p0)", "Segredo de justiça de teste")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9112, @p0, 'RJ')", "Cidade de teste")
        Sql("DELETE FROM ParametroSAJ")
        Sql("INSERT INTO ParametroSAJ (inIntegracaoSAJ) VALUES ('N')")
        Try
            UsaNosParametros("cdMunicipioPadrao", 9112,
                Sub()
                    ' Without the integration with the TJE the menu refuses the screen.
                    Dim mensagens = TorravoPCSessao.Mensagens.Count
                    DirectCast(CallByName(TorravoPCSessao.Principal, "mnuArqTabNivelSigilo", CallType.Get), ToolStripMenuItem).PerformClick()
                    Pausa(300)
                    Assert.Contains("É necessário que seja configurada a integração com o TJE", NovaMensagem(mensagens))
                    Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) f.GetType().Name = "frmNivelSigilo")

                    Sql("UPDATE ParametroSAJ SET inIntegracaoSAJ = 'S'")
                    Abre("mnuArqTabNivelSigilo", "frmNivelSigilo")
                    Digita(tela.mskcdNivelSigilo, "910")
                    Botao("Grava")
                    Assert.True(Obrigatorio(tela.mskdsNivelSigilo))
                    Digita(tela.mskdsNivelSigilo, "Sigilo de teste")
                    mensagens = TorravoPCSessao.Mensagens.Count
                    Digita(tela.mskcdNivelSigiloTJE, "919")
                    Assert.Contains("Nível de sigilo do TJE não existente!", NovaMensagem(mensagens))
                    Assert.Null(Sql("SELECT dsNivelSigilo FROM NivelSigilo WHERE idNivelSigilo = 910"))

                    Digita(tela.mskcdNivelSigiloTJE, "910")
                    Botao("Grava")
                    Assert.Equal(910, CInt(Sql("SELECT cdNivelSigiloTJE FROM NivelSigilo WHERE idNivelSigilo = 910 AND dsNivelSigilo = @p0", "Sigilo de teste")))
                    Digita(tela.mskcdNivelSigilo, "911")
                    Digita(tela.mskdsNivelSigilo, "Segredo de teste")
                    Digita(tela.mskcdNivelSigiloTJE, "910")
                    Botao("Grava")
                    Assert.Equal("Segredo de teste", Sql("SELECT dsNivelSigilo FROM NivelSigilo WHERE idNivelSigilo = 911"))

                    Digita(tela.mskcdNivelSigilo, "911")
                    Assert.Equal("Segredo de teste", tela.mskdsNivelSigilo.Text)
                    Botao("Exclui")
                    Assert.Null(Sql("SELECT dsNivelSigilo FROM NivelSigilo WHERE idNivelSigilo = 911"))
                End Sub)
        Finally
            Repoe("ParametroSAJ", parametros)
            Sql("DELETE FROM Municipio WHERE cdMunicipio = 9112")
        End Try
    End Sub

    <Fact>
    Public Sub TpLogradouroKeepsItsRows()
        Sql("DELETE FROM TipoLogradouro WHERE cdTpLogradouro BETWEEN 9120 AND 9121")
        Abre("mnuArqTabLocTPLograd", "frmTpLogradouro")

        ' An empty abbreviation is refused.
        Digita(tela.mskCdTipoLograd, "9120")
        Digita(tela.msknmTipoLograd, "Travessa de teste")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.msknaTipoLograd))
        Assert.Null(Sql("SELECT nmTpLogradouro FROM TipoLogradouro WHERE cdTpLogradouro = 9120"))

        Digita(tela.msknaTipoLograd, "tv")
        Botao("Grava")
        Assert.Equal("Tv", Sql("SELECT naTpLogradouro FROM TipoLogradouro WHERE cdTpLogradouro = 9120 AND nmTpLogradouro = @p0", "Travessa de teste"))
        Digita(tela.mskCdTipoLograd, "9121")
        Digita(tela.msknmTipoLograd, "Viela de teste")
        Digita(tela.msknaTipoLograd, "Vl")
        Digita(tela.mskcdTpLogTJ, "91")
        Botao("Grava")
        Assert.Equal(91, CInt(Sql("SELECT cdTpLogradouroTJ FROM TipoLogradouro WHERE cdTpLogradouro = 9121 AND nmTpLogradouro = @p0", "Viela de teste")))

        Digita(tela.mskCdTipoLograd, "9121")
        Assert.Equal("Viela de teste", tela.msknmTipoLograd.Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT nmTpLogradouro FROM TipoLogradouro WHERE cdTpLogradouro = 9121"))
    End Sub

    <Fact>
    Public Sub BairroKeepsTheDistrictsOfAMunicipalityAndRefusesAnUnknownOne()
        Sql("DELETE FROM Bairro WHERE cdMunicipio = 9113")
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9113")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9113, @p0, 'MG')", "Cidade de teste")
        Abre("mnuArqTabLocBairro", "frmBairro")

        ' A municipality not registered is refused with the program's message; an empty name is refused.
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        Digita(tela.mskcdMunicipio, "9119")
        Assert.Contains("Município não cadastrado!", NovaMensagem(mensagens))
        Digita(tela.mskcdMunicipio, "9113")
        Digita(tela.mskcdBairro, "9100")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsBairro))
        Assert.Null(Sql("SELECT nmBairro FROM Bairro WHERE cdMunicipio = 9113 AND cdBairro = 9100"))

        Digita(tela.mskdsBairro, "Centro de teste")
        Botao("Grava")
        Assert.Equal("Centro de teste", Sql("SELECT nmBairro FROM Bairro WHERE cdMunicipio = 9113 AND cdBairro = 9100"))
        Digita(tela.mskcdMunicipio, "9113")
        Digita(tela.mskcdBairro, "9101")
        Digita(tela.mskdsBairro, "Bairro de teste")
        Botao("Grava")
        Assert.Equal("Bairro de teste", Sql("SELECT nmBairro FROM Bairro WHERE cdMunicipio = 9113 AND cdBairro = 9101"))

        Digita(tela.mskcdMunicipio, "9113")
        Digita(tela.mskcdBairro, "9101")
        Assert.Equal("Bairro de teste", tela.mskdsBairro.Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT nmBairro FROM Bairro WHERE cdMunicipio = 9113 AND cdBairro = 9101"))
    End Sub

    ''' <summary>Runs the action while ParametroSistema's column holds the value (the row is put back afterwards).</summary>
    Private Shared Sub UsaNosParametros(coluna As String, valor As Object, acao As Action)
        Dim existia As Boolean = CInt(Sql("SELECT COUNT(*) FROM ParametroSistema")) > 0
        Dim anterior As Object = Nothing
        If existia Then
            anterior = Sql("SELECT " & coluna & " FROM ParametroSistema")
            Sql("UPDATE ParametroSistema SET " & coluna & " = @p0", valor)
        Else
            Sql("INSERT INTO ParametroSistema (" & coluna & ") VALUES (@p0)", valor)
        End If
        Try
            acao()
        Finally
            If existia Then
                Sql("UPDATE ParametroSistema SET " & coluna & " = @p0", anterior)
            Else
                Sql("DELETE FROM ParametroSistema")
            End If
        End Try
    End Sub

    <Fact>
    Public Sub CustomizacaoKeepsTheSystemParametersAndRefusesAnEmptyMunicipality()
        Dim guardadas = {"ParametroSistema", "ParametroFormulario", "PARAMETRO_SISTEMA"}.ToDictionary(Function(t) t, Function(t) Tabela(t))
        Dim municipio As Boolean = Sql("SELECT cdMunicipio FROM Municipio WHERE cdMunicipio = 9100") Is Nothing
        If municipio Then Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9100, @p0, @p1)", "Municipio de teste", "MG")
        Try
            Abre("mnuArqParCustomizacao", "frmCustomizacao")
            Digita(tela.mskcdProxProcesso, "9170")
            Digita(tela.mskcdMunPadrao, "")
            Dim proximo As Object = Sql("SELECT MAX(cdProximoProcesso) FROM ParametroSistema")
            Botao("Grava")
            ' An empty default municipality is refused: the focus goes back to it and nothing is written.
            Assert.Same(tela.mskcdMunPadrao, tela.ActiveControl)
            Assert.Equal(proximo, Sql("SELECT MAX(cdProximoProcesso) FROM ParametroSistema"))

            Digita(tela.mskcdMunPadrao, "9100")
            Botao("Grava")
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM ParametroSistema")))
            Assert.Equal(9170, CInt(Sql("SELECT cdProximoProcesso FROM ParametroSistema")))
            Assert.Equal(9100, CInt(Sql("SELECT cdMunicipioPadrao FROM ParametroSistema")))
        Finally
            For Each guardada In guardadas
                Repoe(guardada.Key, guardada.Value)
            Next
            If municipio Then Sql("DELETE FROM Municipio WHERE cdMunicipio = 9100")
        End Try
    End Sub

    Private Shared Function Tabela(nome As String) As DataTable
        Dim porta As String = If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        Using adaptador As New SqlDataAdapter("SELECT * FROM " & nome, "Server=127.0.0.1," & porta & ";Database=PCARCETIL;User ID=sa;Password=x;Pooling=false")
            Dim dados As New DataTable
            adaptador.Fill(dados)
            Return dados
        End Using
    End Function

    ''' <summary>Puts the table's rows back as they were (ID, an identity, is left to the database).</summary>
    Private Shared Sub Repoe(nome As String, dados As DataTable)
        Sql("DELETE FROM " & nome)
        Dim colunas = dados.Columns.Cast(Of DataColumn)().Where(Function(c) c.ColumnName <> "ID").ToList()
        For Each linha As DataRow In dados.Rows
            Sql("INSERT INTO " & nome & " (" & String.Join(", ", colunas.Select(Function(c) c.ColumnName)) & ") VALUES (" &
                String.Join(", ", colunas.Select(Function(c, i) "@p" & i)) & ")", colunas.Select(Function(c) linha(c)).ToArray())
        Next
    End Sub

End Class
