' Drives the program's table-maintenance and parameter screens the way a user would, then checks
' the results straight in the database. Each test seeds or clears its own rows with Sql. It opens
' a screen with Abre, which stores the form in tela. It then acts on that form's controls through
' Digita, Escolhe, Botao, Consulta and Celula, and reads the result back with Sql. So Abre must
' run before any helper that touches tela. Shared tables such as the parameter tables are
' snapshotted with Tabela or UsaNosParametros and restored in Finally blocks. xUnit builds one
' instance per test, so New and Dispose wrap every test: they open the session, watch for
' exception windows, delete the test-range rows and finally fail the test if any exception window
' was seen.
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
''' own warning. Rows made here use codes 910-929 (the fields take three digits), 92-93 (two digits) or 9100-9299 and
''' the states QA, QB, QM, QX; the parameters screen (frmCustomizacao) saves ParametroSistema, Nível de Sigilo needs
''' ParametroSAJ and Customização da Agenda links ADMIN to a person in PessoaUsuario: those tables are put back.
''' </summary>
Public Class TorravoPCTabelasTests
    Implements IDisposable

    ''' <summary>
    ''' The screen opened last by Abre, kept as Object so its controls are reached by late binding
    ''' (tela.mskCdArea and so on); every helper that reads a control through it refers to whatever
    ''' screen Abre opened most recently.
    ''' </summary>
    Private tela As Object
    ''' <summary>
    ''' Filled by the watcher timer with the text of each exception window it closes; Dispose
    ''' asserts it is empty, so an error the screen swallowed into that window still fails the test.
    ''' </summary>
    Private ReadOnly excecoes As New List(Of String)
    ''' <summary>
    ''' A Windows Forms timer ticks on the UI thread only while messages are pumped, so it fires
    ''' during Pausa, XDoTool and any modal loop, at most every 200 ms.
    ''' </summary>
    Private ReadOnly vigia As New Timer With {.Interval = 200}

    ''' <summary>
    ''' Runs before every test, since xUnit creates a new instance per test; the session is opened
    ''' here and closed in Dispose.
    ''' </summary>
    Public Sub New()
        TorravoPCSessao.Abre()
        ' An error that reaches LannoLia's exception window (modal) is noted and the window closed, so a run never waits.
        AddHandler vigia.Tick,
            Sub()
                ' Matched by type name because the window's type is not referenced here; ToList
                ' copies the matches first, since closing a form changes Application.OpenForms
                ' while it would still be enumerated.
                For Each janela In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "frmDetalhesExcecao" AndAlso f.Visible).ToList()
                    ' Reads the window's private glfXml field by reflection; the null-conditional
                    ' yields Nothing when the field is absent, and the window's caption is
                    ' recorded instead.
                    Dim xml = janela.GetType().GetField("glfXml", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(janela)
                    excecoes.Add(If(xml Is Nothing, janela.Text, DirectCast(xml, Xml.XmlDocument).OuterXml))
                    janela.Close()
                Next
            End Sub
        ' Started only after the handler is attached, so the first tick already checks for the
        ' window.
        vigia.Start()
    End Sub

    ''' <summary>
    ''' Stops the watcher before anything else so no tick runs during cleanup, then closes the
    ''' session before the database rows are removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        vigia.Dispose()
        TorravoPCSessao.Fecha()
        ' Deletes every row in the ranges the tests use. Rows that carry a code are removed before
        ' the row holding that code: positions, streets and districts before their municipality,
        ' links before users and persons, judges and divisions before the orgão, subjects and
        ' types before the area.
        Sql("DELETE FROM TipoPessoa WHERE inTipoPessoa BETWEEN 92 AND 93")
        Sql("DELETE FROM TipoArquivo WHERE cdArquivo BETWEEN 92 AND 93")
        Sql("DELETE FROM PosicaoLogradouro WHERE cdMunicipio = 9200")
        Sql("DELETE FROM Logradouro WHERE cdMunicipio = 9200")
        Sql("DELETE FROM Bairro WHERE cdMunicipio = 9200")
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9200")
        Sql("DELETE FROM TipoLogradouro WHERE cdTpLogradouro = 9200")
        Sql("DELETE FROM SAJTipoDiversa_FDFormataDocumento WHERE cdTipoDiversa BETWEEN 9200 AND 9201")
        Sql("DELETE FROM SAJ_TipoDiversa WHERE cdTipoDiversa BETWEEN 9200 AND 9201")
        Sql("DELETE FROM FD_FormataDocumento WHERE cdTipoDocumento = 9200")
        Sql("DELETE FROM PessoaUsuario WHERE cdPessoa BETWEEN 9200 AND 9212 OR cdUsuario BETWEEN 920 AND 921")
        Sql("DELETE FROM Usuario WHERE CdUsuario BETWEEN 920 AND 921")
        Sql("DELETE FROM AgendaAutorizacao WHERE cdPessoaAgenda BETWEEN 9210 AND 9212")
        Sql("DELETE FROM AgendaCustomizacao WHERE cdPessoa BETWEEN 9210 AND 9212")
        Sql("DELETE FROM Pessoa WHERE cdPessoa BETWEEN 9200 AND 9212")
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
        ' Comes last so the cleanup above runs even when exception windows were captured; a
        ' failure here lists their texts.
        Assert.Empty(excecoes)
    End Sub

#Region "Driving the screens"

    Private Shared Function Sql(comando As String, ParamArray valores As Object()) As Object
        ' The two-argument If takes the environment variable when it is set; otherwise it falls
        ' back to port 14330.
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
    ''' Waits while pumping messages every 10 ms, so timers, queued focus changes and handlers
    ''' started by a click or key run during the wait. The Do…Loop While body runs at least once, so
    ''' even zero pumps messages a single time.
    ''' </summary>
    Private Shared Sub Pausa(milissegundos As Integer)
        Dim fim As Date = Now.AddMilliseconds(milissegundos)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < fim
    End Sub

    ''' <summary>
    ''' Runs the xdotool command and pumps messages until it exits, so the program keeps handling
    ''' the X input it generates, and any timer it needs, while the command runs. A key that opens a
    ''' modal window is handled inside this loop. The final 50 ms lets the events it caused settle.
    ''' </summary>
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
        ' Gets the menu item from the main form by property name and raises its Click as the menu
        ' would, so the screen goes through the same checks, such as the licence or parameter
        ' refusals, as a user's click.
        Dim opcao As ToolStripMenuItem = CallByName(TorravoPCSessao.Principal, menu, CallType.Get)
        opcao.PerformClick()
        Dim aberta As Form = Nothing
        ' Polls the open forms until a visible one of the expected type appears. On failure the
        ' message carries the session's captured messages, which show why the menu refused.
        Assert.True(TorravoPCSessao.Espera(Function()
                                               aberta = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = nome AndAlso f.Visible)
                                               Return aberta IsNot Nothing
                                           End Function, 20), nome & ": " & String.Join(" | ", TorravoPCSessao.Mensagens))
        ' Gives the main window the X input focus through its handle, used as the X window id;
        ' without it, keys sent later could go nowhere.
        XDoTool("windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64())
        Pausa(200)
        ' Set only once the screen is visible, so later Campo, Botao and tela calls address this
        ' screen.
        tela = aberta
    End Sub

    ''' <summary>Types the text into the field and tabs out of it (the Tab key as the form handles it).</summary>
    Private Sub Digita(campo As Object, texto As String)
        ' Puts focus on the field, sets its Text directly, then sends a real Tab. The form's own
        ' leave and validate handling then runs; that is what loads rows, proposes next codes,
        ' upper-cases text and shows the refusal messages the tests check.
        DirectCast(campo, Control).Select()
        Pausa(20)
        campo.Text = texto
        ' SendKeys goes to the active window, so the main window is refocused first when no form
        ' of this process is active.
        If Form.ActiveForm Is Nothing Then XDoTool("windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64())
        SendKeys.SendWait("{TAB}")
        Pausa(100)
    End Sub

    ''' <summary>A control of the screen by its name, Public or Friend as its designer declares it.</summary>
    Private Function Campo(nome As String) As Object
        ' Reads the control through reflection with NonPublic included. Late binding on tela only
        ' reaches Public members, so screens whose designer declares controls Friend, such as
        ' frmTipoArquivo, go through here. A name with no such property fails with a null
        ' reference.
        Return tela.GetType().GetProperty(nome, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).GetValue(tela)
    End Function

    Private Sub Botao(nome As String)
        ' Runs the button bar's action for that key as its click would, then waits 300 ms for the
        ' save, delete or clear to finish.
        Campo("sbbButtonBar").Buttons(nome).Execute()
        Pausa(300)
    End Sub

    ''' <summary>The field's own warning for an empty required field (BravoVex.Requires: the box turns pink).</summary>
    Private Shared Function Obrigatorio(campo As Object) As Boolean
        ' Looks only at the field's child TextBox controls. A control with no child TextBox always
        ' yields False, and one pink child is enough for True.
        Return DirectCast(campo, Control).Controls.OfType(Of TextBox)().Any(Function(t) t.BackColor = Color.LightPink)
    End Function

    ''' <summary>
    ''' Presses the field's look-up button; in the look-up (frmConsultaTabela, modal) picks the row whose column
    ''' holds the value and confirms it.
    ''' </summary>
    Private Sub Consulta(campo As Object, valor As String, Optional pesquisa As String = Nothing)
        ' escolheu is set from inside the timer tick and read after the look-up closes; espera
        ' counts ticks while a database search has no rows yet.
        Dim escolheu As Boolean = False
        Dim espera As Integer = 0
        ' The look-up is modal, so the button's OnClick does not return until it closes; the row
        ' has to be picked from this timer, which ticks inside the look-up's own message loop.
        Dim relogio As New Timer With {.Interval = 100}
        AddHandler relogio.Tick,
            Sub()
                Dim consulta As Object = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmConsultaTabela" AndAlso f.Visible)
                If consulta Is Nothing Then Exit Sub
                Dim grade As Object = consulta.trgLista
                ' A look-up that searches the database ("@" in its SQL) lists rows once a text is typed.
                If pesquisa IsNot Nothing AndAlso consulta.mskTexto.Text <> pesquisa Then consulta.mskTexto.Text = pesquisa
                espera += 1
                ' With a search text, waits up to 50 ticks, about 5 s at 100 ms, for rows; after
                ' that it goes on and looks through whatever is listed.
                If pesquisa IsNot Nothing AndAlso CInt(grade.Rows) = 0 AndAlso espera < 50 Then Exit Sub
                ' Stopped before acting so the following steps, which pump messages, cannot run
                ' the tick a second time.
                relogio.Stop()
                ' Rows are numbered from 1, and ColumnText reads the row selected by RowIndex.
                ' Every column is compared after trimming, so the value may sit in any column, and
                ' the loop stops on the first matching row.
                For linha = 1 To CInt(grade.Rows)
                    grade.RowIndex = linha
                    For coluna As Short = 1 To CShort(grade.Columns)
                        If Trim(CStr(grade.ColumnText(coluna))) = valor Then escolheu = True
                    Next
                    If escolheu Then Exit For
                Next
                ' When nothing matched, no row is selected but OK is still pressed, so the modal
                ' closes and the test fails on the assert below rather than hanging.
                If Not escolheu Then grade.RowIndex = 0
                consulta.cmdBtnOk.PerformClick()
                If consulta.Visible Then consulta.Close()
            End Sub
        relogio.Start()
        ' First throws if the field has no look-up button among its children.
        Dim botao As Control = DirectCast(campo, Control).Controls.Cast(Of Control)().First(Function(c) TypeOf c Is PrilaLio.SUFocuslessButton)
        ' The field gets focus first, so focus comes back to it when the look-up closes with the
        ' chosen row.
        DirectCast(campo, Control).Select()
        ' Invokes the protected OnClick by reflection to raise the button's Click as a mouse click
        ' would; this call returns only after the modal look-up closes.
        botao.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(botao, {EventArgs.Empty})
        ' The timer stops only once it has seen the look-up, so a timer still enabled here means
        ' the look-up never appeared.
        Assert.True(TorravoPCSessao.Espera(Function() Not relogio.Enabled, 10), "the look-up did not open")
        relogio.Dispose()
        Pausa(300)
        Assert.True(escolheu, "look-up without " & valor)
    End Sub

    ''' <summary>
    ''' Joins the session messages recorded after the count taken earlier, so Assert.Contains checks
    ''' only what the last step produced; it yields an empty string when nothing new was said.
    ''' </summary>
    Private Function NovaMensagem(antes As Integer) As String
        Return String.Join(" | ", TorravoPCSessao.Mensagens.Skip(antes))
    End Function

#End Region

    <Fact>
    Public Sub AreaKeepsItsRowsAndRefusesDeletingTheAreaOfTheParameters()
        ' Removes rows left by an earlier run so the first Grava inserts rather than updates.
        Sql("DELETE FROM Area WHERE cdArea BETWEEN 910 AND 919")
        Abre("mnuArqTabArea", "frmArea")

        ' An empty description is refused with the field's warning.
        Digita(tela.mskCdArea, "910")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsArea))
        Assert.Null(Sql("SELECT dsArea FROM Area WHERE cdArea = 910"))

        Digita(tela.mskdsArea, "fiscal de teste")
        Botao("Grava")
        ' Typed as "fiscal de teste" but stored as "Fiscal de teste": the screen capitalises the
        ' first letter before saving.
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
        ' Counted before the refused deletion so NovaMensagem shows only its message.
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        ' The area is made the system parameter's execution area only for the delete attempt, then
        ' the column is put back.
        UsaNosParametros("cdAreaExecucaoFiscal", 910,
                         Sub()
                             Digita(tela.mskCdArea, "910")
                             Botao("Exclui")
                         End Sub)
        Assert.Contains("Exclusão não permitida", NovaMensagem(mensagens))
        Assert.NotNull(Sql("SELECT dsArea FROM Area WHERE cdArea = 910"))
    End Sub

    ''' <summary>
    ''' The look-up opened with F2 on Área's code closes with the row chosen with Enter and gives the focus back to the
    ''' code: its Tab loads the row, and Alt+L clears the screen at once.
    ''' </summary>
    <Fact>
    Public Sub AreaTakesTheKeysAfterItsLookup()
        ' The row is inserted directly, so the look-up's search has something to find without
        ' going through the screen.
        Sql("DELETE FROM Area WHERE cdArea BETWEEN 910 AND 919")
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (910, @p0)", "Area de teste")
        Abre("mnuArqTabArea", "frmArea")
        ' In the look-up, once it is drawn with the caret in its search field, the text typed; once the text is in and its
        ' search has run, a row chosen, Return (each through the look-up's own loop). A look-up still shown 30 s after it
        ' showed is a failure, and hidden, so that F2 returns.
        Dim teclado As Process = Nothing, confirmou As Boolean, ate As Date
        ' ate stays Date.MinValue until the look-up is first seen; teclado holds the typing
        ' process once started; confirmou makes sure Return is sent only once.
        Dim relogio As New Timer With {.Interval = 200}
        AddHandler relogio.Tick,
            Sub()
                Dim consulta As Object = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "frmConsultaTabela" AndAlso f.Visible)
                If consulta Is Nothing Then Return
                ' The 30 s deadline starts when the look-up is first seen, not when F2 is pressed.
                If ate = Date.MinValue Then ate = Now.AddSeconds(30)
                If Now > ate Then
                    TorravoPCSessao.Falhas.Add(New TimeoutException("frmConsultaTabela still open 30 s after it showed: " & CStr(consulta.mskTexto.Text)))
                    ' Hiding instead of closing ends the modal loop, so XDoTool returns and the
                    ' recorded failure is reported by the assert below.
                    DirectCast(consulta, Form).Hide()
                ElseIf teclado Is Nothing Then
                    ' The timer is stopped while the focus and drawing checks run, so no second
                    ' tick enters this branch before teclado is set.
                    relogio.Stop()
                    ' Types only once the caret is in the search field and the look-up is drawn;
                    ' the process is not waited for, so the characters arrive through the
                    ' look-up's own loop.
                    If CBool(consulta.mskTexto.ContainsFocus) AndAlso TorravoPCSessao.Desenhada(consulta, 5) Then teclado = Process.Start(New ProcessStartInfo("xdotool", "type --delay 50 ""Area de""") With {.UseShellExecute = False})
                    relogio.Start()
                ElseIf Not confirmou AndAlso String.Equals(CStr(consulta.mskTexto.Text), "Area de", StringComparison.OrdinalIgnoreCase) AndAlso Not CBool(consulta.timExecutaPesquisa.Enabled) AndAlso CInt(consulta.trgLista.RowIndex) > 0 Then
                    confirmou = True
                    Process.Start(New ProcessStartInfo("xdotool", "key Return") With {.UseShellExecute = False}).Dispose()
                End If
            End Sub
        ' F2 is handled while XDoTool pumps messages, and the modal look-up keeps that call from
        ' returning until it closes; only then is the timer disposed.
        Using relogio
            relogio.Start()
            XDoTool("key F2")
        End Using
        ' Empty unless the 30 s limit above was hit.
        Assert.Empty(TorravoPCSessao.Falhas)
        Assert.True(TorravoPCSessao.Espera(Function() CStr(tela.mskdsArea.Text) = "Area de teste", 20))
        ' Sent at once after the load, with no pause, to check the screen clears immediately.
        XDoTool("key alt+l")
        Assert.Equal("", CStr(tela.mskdsArea.Text))
    End Sub

    ''' <summary>
    ''' An area saved while the integration was off has no competence; with the TJE integration on it loads with the
    ''' competence empty, which Grava then asks for.
    ''' </summary>
    <Fact>
    Public Sub AreaWithoutCompetenceLoadsWhenTheIntegrationIsOn()
        ' Snapshot of ParametroSAJ taken before it is emptied, so the Finally block can restore it
        ' whatever happens.
        Dim parametros As DataTable = Tabela("ParametroSAJ")
        Sql("DELETE FROM Area WHERE cdArea BETWEEN 910 AND 919")
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9115")
        Sql("INSERT INTO Area (cdArea, dsArea, cdCompetenciaSAJ) VALUES (912, @p0, NULL)", "Area sem competencia")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9115, @p0, 'RJ')", "Cidade de teste")
        ' Leaves exactly one ParametroSAJ row, with the integration switched on.
        Sql("DELETE FROM ParametroSAJ")
        Sql("INSERT INTO ParametroSAJ (inIntegracaoSAJ) VALUES ('S')")
        Try
            UsaNosParametros("cdMunicipioPadrao", 9115,
                Sub()
                    Abre("mnuArqTabArea", "frmArea")
                    Digita(tela.mskCdArea, "912")
                    ' Both texts are joined with "|" so one assert shows both; an empty competence
                    ' leaves the string ending in "|".
                    Assert.Equal("Area sem competencia|", CStr(tela.mskdsArea.Text) & "|" & CStr(tela.mskcdCompetenciaSAJ.Text))
                    Botao("Grava")
                    Assert.True(Obrigatorio(tela.mskcdCompetenciaSAJ))
                    ' The refused save wrote nothing, so the column stays NULL and Sql returns
                    ' Nothing.
                    Assert.Null(Sql("SELECT cdCompetenciaSAJ FROM Area WHERE cdArea = 912"))
                End Sub)
        Finally
            Repoe("ParametroSAJ", parametros)
            Sql("DELETE FROM Municipio WHERE cdMunicipio = 9115")
        End Try
    End Sub

    <Fact>
    Public Sub TipoAcaoKeepsTheTypesOfAnAreaAndRefusesDeletingTheTypeOfTheParameters()
        ' Clearing the types of area 912 makes "1" the next type the screen proposes.
        Sql("DELETE FROM TipoAcao WHERE cdArea BETWEEN 910 AND 919")
        Sql("DELETE FROM Area WHERE cdArea BETWEEN 910 AND 919")
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (912, @p0)", "Area de teste")
        Abre("mnuArqTabTipo", "frmTipoAcao")

        ' Leaving the area proposes its next type; an empty description is refused.
        Digita(tela.mskCdArea, "912")
        Assert.Equal("1", tela.mskCdTipo.Text)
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

        ' A type typed and left loads its row, its empty percentage and TJ class empty; Exclui deletes it.
        Digita(tela.mskCdArea, "912")
        Digita(tela.mskCdTipo, "2")
        ' The trailing "||" means the percentage and the TJ class both loaded empty.
        Assert.Equal("Cobrança de teste||", tela.mskdsTipoAcao.Text & "|" & tela.mskdssucumbencia.Text & "|" & tela.mskcdClasseSAJ.Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsTipoAcao FROM TipoAcao WHERE cdArea = 912 AND cdTipoAcao = 2"))

        ' The type of the system's parameters stays.
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        ' Nested calls set both parameter columns for the delete attempt; each is restored in its
        ' own Finally, the inner one first.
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
        ' Subjects, types and the area are cleared in that order so no subject is left pointing at
        ' a type or area about to be recreated.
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
        ' The area, type and subject all have to match the parameters before the screen refuses
        ' the delete, so three columns are set, one level per column.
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
        ' With the description filled, the missing instance is reported as a program message
        ' instead of a pink field, and nothing is saved.
        Assert.Contains("Este campo tem conteúdo obrigatório.", NovaMensagem(mensagens))
        Assert.Null(Sql("SELECT dsOrgao FROM Orgao WHERE cdOrgao = 914"))

        ' ListIndex 1 is stored as nrInstancia 2, and index 3 as 4 below, so the stored value is
        ' the list index plus one.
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
        ' Loading the row stored with instance 2 selects index 1 again.
        Assert.Equal(1, CInt(tela.cmbnrInstancia.ListIndex))
        Botao("Limpa")
        Digita(tela.mskcdOrgao, "915")
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsOrgao FROM Orgao WHERE cdOrgao = 915"))
        Assert.NotNull(Sql("SELECT dsOrgao FROM Orgao WHERE cdOrgao = 914"))
    End Sub

    <Fact>
    Public Sub VaraKeepsTheDivisionsOfAnOrgaoWithTheirJudges()
        ' Judges and divisions of the orgão go before the orgão itself, and the judge person is
        ' recreated fresh.
        Sql("DELETE FROM JuizVara WHERE cdOrgao = 916")
        Sql("DELETE FROM Vara WHERE cdOrgao = 916")
        Sql("DELETE FROM Orgao WHERE cdOrgao = 916")
        Sql("DELETE FROM Pessoa WHERE cdPessoa = 9100")
        Sql("INSERT INTO Orgao (cdOrgao, dsOrgao, nrInstancia) VALUES (916, @p0, 1)", "Foro de teste")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, inJuiz) VALUES (9100, @p0, 'S')", "Juiz de teste")
        Sql("INSERT INTO Vara (cdOrgao, cdVara, dsVara) VALUES (916, 9102, @p0)", "Vara com juiz")
        ' Only division 9102 gets a judge, so the later loads and deletes can be checked against
        ' exactly one JuizVara row.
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
        ' One grid row, matching the single JuizVara row seeded above.
        Assert.Equal(1, CInt(tela.trgJuiz.Rows))
        Digita(tela.mskdsVara, "Vara com juiz alterada")
        Botao("Grava")
        Assert.Equal("Vara com juiz alterada", Sql("SELECT dsVara FROM Vara WHERE cdOrgao = 916 AND cdVara = 9102"))
        ' The judge link survives the update of the division.
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM JuizVara WHERE cdOrgao = 916 AND cdVara = 9102 AND cdPessoa = 9100")))

        ' Exclui deletes the division with its judges.
        Digita(tela.mskcdOrgao, "916")
        Digita(tela.mskcdVara, "9102")
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsVara FROM Vara WHERE cdOrgao = 916 AND cdVara = 9102"))
        ' Counted for the whole orgão: only 9102 had a judge, so zero means the delete removed it
        ' along with the division.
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
        ' Table and column names are spliced in from the arguments, and the code goes in as @p0,
        ' so one query text serves every read below.
        Dim leitura As String = "SELECT " & colunaDescricao & " FROM " & tabela & " WHERE " & colunaCodigo & " = @p0"
        ' Only codes 917 and 918 are cleared, since this helper uses only those.
        Sql("DELETE FROM " & tabela & " WHERE " & colunaCodigo & " BETWEEN 917 AND 918")
        Abre(menu, nome)
        ' The controls are fetched by name because each screen names them differently; CallByName
        ' is late-bound, so it reaches only Public controls.
        Dim codigo As Object = CallByName(tela, campoCodigo, CallType.Get)
        Dim descricao As Object = CallByName(tela, campoDescricao, CallType.Get)

        ' Saving with an empty description first proves the refusal writes nothing; the
        ' description is then filled on the same code and saved again.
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

        ' Leaving the code loads the saved row, and the next Grava updates 917 in place.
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
        ' A process left over with code 9190 would otherwise lock the prefix before the locking
        ' step is reached.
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
        ' Typed "pre" and stored "Pre", capitalised by the screen.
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
            ' Counted before leaving the code, since the warning appears when the row loads.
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
        ' Upper-cased as soon as the field is left, before any save.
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
        ' QX is deleted and never inserted, so it is the unregistered state; QM is the registered
        ' one.
        Sql("DELETE FROM UnidadeFederacao WHERE sgUf IN ('QM', 'QX')")
        Sql("INSERT INTO UnidadeFederacao (sgUf, nmUf) VALUES ('QM', @p0)", "Estado de teste")
        Abre("mnuArqTabLocMunicipio", "frmMunicipio")

        ' An empty name is refused; a state not registered is refused with the program's message.
        Digita(tela.mskcdMunicipio, "9110")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsMunicipio))
        Digita(tela.mskdsMunicipio, "Cidade de teste")
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        ' The warning comes on leaving the state field, and nothing is saved.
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
        ' Cleared before the code of the second municipality is typed for the delete.
        Botao("Limpa")
        Digita(tela.mskcdMunicipio, "9111")
        Botao("Exclui")
        Assert.Null(Sql("SELECT nmMunicipio FROM Municipio WHERE cdMunicipio = 9111"))
    End Sub

    <Fact>
    Public Sub TipoCompromissoKeepsTheEventsOfAKind()
        ' Only events of kind 2 in the test range are cleared, since index 1 of the kind list is
        ' saved as kind 2.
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

    <Fact>
    Public Sub TipoCompromissoOpensOnTheKindForTheUserToChoose()
        ' Kind 3 is the one reached from the keyboard below.
        Sql("DELETE FROM TipoCompromisso WHERE cdTipoCompromisso = 3 AND cdCompromisso = 912")
        Abre("mnuTipoCompromisso", "frmTipoCompromisso")

        ' The kind keeps the focus until the user leaves it: Intimação picked with the keys, then the event.
        Assert.True(CBool(tela.cmbTipoCompromisso.Enabled))
        ' Focus is expected on the kind list when the screen opens; two Down keys move it to
        ' Intimação, stored as kind 3, and Tab leaves it.
        XDoTool("key Down Down Tab")
        Assert.Equal("Intimação", tela.cmbTipoCompromisso.Text)
        Digita(tela.mskcdCompromisso, "912")
        Digita(tela.mskdsCompromisso, "Intimação de teste")
        Botao("Grava")
        Assert.Equal("Intimação de teste", Sql("SELECT dsCompromisso FROM TipoCompromisso WHERE cdTipoCompromisso = 3 AND cdCompromisso = 912"))
    End Sub

    ''' <summary>Chooses the list's item in the combo box and tabs out of it.</summary>
    Private Sub Escolhe(campo As Object, indice As Integer)
        ' Same steps as Digita, except the list item is set through ListIndex before the Tab, so
        ' the form's leave handling runs for the choice.
        DirectCast(campo, Control).Select()
        Pausa(20)
        campo.ListIndex = indice
        If Form.ActiveForm Is Nothing Then XDoTool("windowfocus --sync " & DirectCast(TorravoPCSessao.Principal, Form).Handle.ToInt64())
        SendKeys.SendWait("{TAB}")
        Pausa(100)
    End Sub

    <Fact>
    Public Sub NivelSigiloNeedsTheTJEIntegrationAndKeepsItsRows()
        ' Snapshot of ParametroSAJ, restored in the Finally after the integration flag is switched
        ' below.
        Dim parametros As DataTable = Tabela("ParametroSAJ")
        Sql("DELETE FROM NivelSigilo WHERE idNivelSigilo BETWEEN 910 AND 911")
        ' Clears the whole TJE range, so after the insert 910 is the only TJE level and 919 is
        ' unknown.
        Sql("DELETE FROM TJE_NivelSigilo WHERE cdNivelSigiloTJE BETWEEN 910 AND 919")
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9112")
        Sql("INSERT INTO TJE_NivelSigilo (cdNivelSigiloTJE, dsNivelSigiloTJE) VALUES (910, @p0)", "Segredo de justiça de teste")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9112, @p0, 'RJ')", "Cidade de teste")
        Sql("DELETE FROM ParametroSAJ")
        ' One ParametroSAJ row with the integration off, so the menu refuses first.
        Sql("INSERT INTO ParametroSAJ (inIntegracaoSAJ) VALUES ('N')")
        Try
            UsaNosParametros("cdMunicipioPadrao", 9112,
                Sub()
                    ' Without the integration with the TJE the menu refuses the screen.
                    Dim mensagens = TorravoPCSessao.Mensagens.Count
                    ' Clicked directly rather than through Abre, because the screen must not open
                    ' and Abre would fail waiting for it.
                    DirectCast(CallByName(TorravoPCSessao.Principal, "mnuArqTabNivelSigilo", CallType.Get), ToolStripMenuItem).PerformClick()
                    Pausa(300)
                    Assert.Contains("É necessário que seja configurada a integração com o TJE", NovaMensagem(mensagens))
                    Assert.DoesNotContain(Application.OpenForms.Cast(Of Form)(), Function(f) f.GetType().Name = "frmNivelSigilo")

                    ' The flag is switched on in the database, and the next click of the same menu
                    ' opens the screen.
                    Sql("UPDATE ParametroSAJ SET inIntegracaoSAJ = 'S'")
                    Abre("mnuArqTabNivelSigilo", "frmNivelSigilo")
                    Digita(tela.mskcdNivelSigilo, "910")
                    Botao("Grava")
                    Assert.True(Obrigatorio(tela.mskdsNivelSigilo))
                    Digita(tela.mskdsNivelSigilo, "Sigilo de teste")
                    mensagens = TorravoPCSessao.Mensagens.Count
                    ' 919 does not exist in TJE_NivelSigilo, so leaving the field shows the
                    ' warning and nothing is saved.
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
        ' The name is filled but the abbreviation is left empty, so the refusal is for the
        ' abbreviation alone.
        Digita(tela.msknmTipoLograd, "Travessa de teste")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.msknaTipoLograd))
        Assert.Null(Sql("SELECT nmTpLogradouro FROM TipoLogradouro WHERE cdTpLogradouro = 9120"))

        Digita(tela.msknaTipoLograd, "tv")
        Botao("Grava")
        ' Typed "tv" and stored "Tv".
        Assert.Equal("Tv", Sql("SELECT naTpLogradouro FROM TipoLogradouro WHERE cdTpLogradouro = 9120 AND nmTpLogradouro = @p0", "Travessa de teste"))
        Digita(tela.mskCdTipoLograd, "9121")
        Digita(tela.msknmTipoLograd, "Viela de teste")
        Digita(tela.msknaTipoLograd, "Vl")
        ' The optional TJ code is set only on the second row, and checked as 91 below.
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
        ' The districts of 9113 go before the municipality itself, then both are recreated fresh.
        Sql("DELETE FROM Bairro WHERE cdMunicipio = 9113")
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9113")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9113, @p0, 'MG')", "Cidade de teste")
        Abre("mnuArqTabLocBairro", "frmBairro")

        ' A municipality not registered is refused with the program's message; an empty name is refused.
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        ' Only 9113 is registered here, so 9119 is refused when the field is left.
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
        ' Works on the whole table. The UPDATE has no WHERE, so every row gets the value, while
        ' the previous value read is the first row's. That value is written back to every row in
        ' the Finally. When the table was empty, a row holding only this column is inserted, and
        ' every row is deleted afterwards, including any the action added. Nested calls each
        ' restore their own column, innermost first.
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
        ' Snapshots of the three parameter tables, keyed by name, all restored in the Finally.
        Dim guardadas = {"ParametroSistema", "ParametroFormulario", "PARAMETRO_SISTEMA"}.ToDictionary(Function(t) t, Function(t) Tabela(t))
        ' True only when 9100 was missing, so only a municipality this test inserts is deleted
        ' afterwards.
        Dim municipio As Boolean = Sql("SELECT cdMunicipio FROM Municipio WHERE cdMunicipio = 9100") Is Nothing
        If municipio Then Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9100, @p0, @p1)", "Municipio de teste", "MG")
        Try
            Abre("mnuArqParCustomizacao", "frmCustomizacao")
            Digita(tela.mskcdProxProcesso, "9170")
            Digita(tela.mskcdMunPadrao, "")
            ' The value before the refused save; finding the same value afterwards shows the
            ' refusal wrote nothing.
            Dim proximo As Object = Sql("SELECT MAX(cdProximoProcesso) FROM ParametroSistema")
            Botao("Grava")
            ' An empty default municipality is refused: the focus goes back to it and nothing is written.
            Assert.Same(tela.mskcdMunPadrao, tela.ActiveControl)
            Assert.Equal(proximo, Sql("SELECT MAX(cdProximoProcesso) FROM ParametroSistema"))

            Digita(tela.mskcdMunPadrao, "9100")
            Botao("Grava")
            ' The save keeps exactly one parameter row, holding both typed values.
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

    ''' <summary>A CPF typed for the Autor Padrão (more than 7 digits) brings the one pessoa that has it.</summary>
    <Fact>
    Public Sub CustomizacaoTakesTheAutorPadraoByCPF()
        Sql("DELETE FROM Pessoa WHERE cdPessoa = 9205")
        ' Subjects, types and areas of the test range are cleared child first, then one of each is
        ' recreated with code 910 to fill the tab's fields.
        Sql("DELETE FROM Assunto WHERE cdArea BETWEEN 910 AND 919")
        Sql("DELETE FROM TipoAcao WHERE cdArea BETWEEN 910 AND 919")
        Sql("DELETE FROM Area WHERE cdArea BETWEEN 910 AND 919")
        Sql("INSERT INTO Area (cdArea, dsArea) VALUES (910, @p0)", "Area de teste")
        Sql("INSERT INTO TipoAcao (cdArea, cdTipoAcao, dsTipoAcao) VALUES (910, 910, @p0)", "Acao de teste")
        Sql("INSERT INTO Assunto (cdArea, cdTipoAcao, cdAssunto, dsAssunto) VALUES (910, 910, 910, @p0)", "Assunto de teste")
        ' @p0 is used twice, so name and short name get the same text from one value.
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa, inNaturezaJuridica, nrCnpjCpf) VALUES (9205, @p0, @p0, 'F', 52998224725)", "Autor de teste")
        Abre("mnuArqParCustomizacao", "frmCustomizacao")
        ' The tab shown puts the focus on its first field.
        tela.tabCustomizacao.Tab = 1
        Assert.True(TorravoPCSessao.Espera(Function() CBool(tela.mskcdArea.ContainsFocus), 5))
        ' Set directly without a Tab, so no leave handling runs on these fields; only the person
        ' field below is left with Tab.
        tela.mskcdArea.Text = "910"
        tela.mskcdTipoacao.Text = "910"
        tela.mskcdAssunto.Text = "910"
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        Digita(tela.mskcdPessoa, "52998224725")
        ' An empty string means leaving the field raised no message at all.
        Assert.Equal("", NovaMensagem(mensagens))
        ' After the CPF is left, the field holds the person's code and its Description holds the
        ' name.
        Assert.Equal("9205|Autor de teste", CStr(tela.mskcdPessoa.Text) & "|" & CStr(tela.mskcdPessoa.Description))
    End Sub

    <Fact>
    Public Sub CustomizacaoSavesTheTJEIntegrationWithoutAMotivoGRERJ()
        ' ParametroSAJ is snapshotted too, since saving this screen can write it.
        Dim guardadas = {"ParametroSistema", "ParametroFormulario", "PARAMETRO_SISTEMA", "ParametroSAJ"}.ToDictionary(Function(t) t, Function(t) Tabela(t))
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9114")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9114, @p0, 'RJ')", "Cidade de teste")
        Try
            ' The default municipality in RJ shows the TJE integration, whose Motivo GRERJ is left blank.
            UsaNosParametros("cdMunicipioPadrao", 9114,
                Sub()
                    Abre("mnuArqParCustomizacao", "frmCustomizacao")
                    ' Checks the motive loads blank before the save, which has to succeed with it
                    ' empty.
                    Assert.Equal("", tela.mskTJEMotivoAusenteGRERJ.Text)
                    Digita(tela.mskcdProxProcesso, "9171")
                    Botao("Grava")
                    Assert.Equal(9171, CInt(Sql("SELECT cdProximoProcesso FROM ParametroSistema")))
                End Sub)
        Finally
            For Each guardada In guardadas
                Repoe(guardada.Key, guardada.Value)
            Next
            Sql("DELETE FROM Municipio WHERE cdMunicipio = 9114")
        End Try
    End Sub

    ''' <summary>With no ParametroSAJ row yet, the SAJ tab's first save inserts it, with the integration off and on.</summary>
    <Fact>
    Public Sub CustomizacaoSavesTheFirstSAJParameters()
        ' All four tables are snapshotted, since this test empties ParametroSAJ and lets the
        ' screen recreate it.
        Dim guardadas = {"ParametroSistema", "ParametroFormulario", "PARAMETRO_SISTEMA", "ParametroSAJ"}.ToDictionary(Function(t) t, Function(t) Tabela(t))
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9115")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9115, @p0, 'SP')", "Cidade de teste")
        Try
            UsaNosParametros("cdMunicipioPadrao", 9115,
                Sub()
                    ' Emptied inside the action, after UsaNosParametros has set the parameter row,
                    ' so the first save must insert the SAJ row.
                    Sql("DELETE FROM ParametroSAJ")
                    Abre("mnuArqParCustomizacao", "frmCustomizacao")
                    Digita(tela.mskcdProxProcesso, "9172")
                    Botao("Grava")
                    Assert.Equal(9172, CInt(Sql("SELECT cdProximoProcesso FROM ParametroSistema")))
                    Assert.Equal("N", Sql("SELECT inIntegracaoSAJ FROM ParametroSAJ"))
                    ' Emptied again so the second save also has to insert, this time with the
                    ' integration on.
                    Sql("DELETE FROM ParametroSAJ")
                    ' A check box value of 1 is saved as "S"; left unchecked, it was saved as "N"
                    ' above.
                    tela.chkSAJIntegra.Value = 1
                    Botao("Grava")
                    Assert.Equal("S", Sql("SELECT inIntegracaoSAJ FROM ParametroSAJ"))
                End Sub)
        Finally
            For Each guardada In guardadas
                Repoe(guardada.Key, guardada.Value)
            Next
            Sql("DELETE FROM Municipio WHERE cdMunicipio = 9115")
        End Try
    End Sub

    <Fact>
    Public Sub LogradouroKeepsTheStreetsOfAMunicipalityWithTheirSegments()
        ' Positions, streets and districts go before the municipality, then the municipality,
        ' district and street type are recreated with code 9200.
        Sql("DELETE FROM PosicaoLogradouro WHERE cdMunicipio = 9200")
        Sql("DELETE FROM Logradouro WHERE cdMunicipio = 9200")
        Sql("DELETE FROM Bairro WHERE cdMunicipio = 9200")
        Sql("DELETE FROM Municipio WHERE cdMunicipio = 9200")
        Sql("DELETE FROM TipoLogradouro WHERE cdTpLogradouro = 9200")
        Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9200, @p0, 'MG')", "Cidade de teste")
        Sql("INSERT INTO Bairro (cdMunicipio, cdBairro, nmBairro) VALUES (9200, 9200, @p0)", "Bairro de teste")
        Sql("INSERT INTO TipoLogradouro (cdTpLogradouro, nmTpLogradouro, naTpLogradouro) VALUES (9200, @p0, 'Rt')", "Rua de teste")
        Abre("mnuArqTabLocLogradouro", "frmLogradouro")

        ' A municipality not registered is refused; leaving a registered one proposes the next street.
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        Digita(tela.mskcdMunicipio, "9209")
        Assert.Contains("Município não cadastrado!", NovaMensagem(mensagens))
        Digita(tela.mskcdMunicipio, "9200")
        ' With no street yet in 9200, leaving the municipality proposes "1".
        Assert.Equal("1", tela.mskcdLogradouro.Text)

        ' A street without a segment is refused with the program's message.
        Digita(tela.mskcdLogradouro, "1")
        Digita(tela.msknmLogradouro, "rua das flores")
        ' The name is capitalised and copied into the short name when the field is left.
        Assert.Equal("Rua das flores", tela.msknaLogradouro.Text)
        mensagens = TorravoPCSessao.Mensagens.Count
        Botao("Grava")
        ' Refused until a position row exists, and nothing is saved.
        Assert.Contains("M0030 - Falta informar ao menos uma Posição de Logradouro!", NovaMensagem(mensagens))
        Assert.Null(Sql("SELECT nmLogradouro FROM Logradouro WHERE cdMunicipio = 9200 AND cdLogradouro = 1"))

        ' Columns 3 and 6 of the position grid take codes from the records seeded above; the saved
        ' position below has district 9200 and street type 9200.
        Assert.True(Celula(tela.trgPosicaoLogradouro, 1, 3, "9200"))
        Assert.True(Celula(tela.trgPosicaoLogradouro, 1, 6, "9200"))
        Botao("Grava")
        Assert.Equal("Rua das flores", Sql("SELECT nmLogradouro FROM Logradouro WHERE cdMunicipio = 9200 AND cdLogradouro = 1"))
        Assert.Equal(9200, CInt(Sql("SELECT cdTpLogradouro FROM PosicaoLogradouro WHERE cdMunicipio = 9200 AND cdLogradouro = 1 AND nrSegmento = 1 AND cdBairro = 9200")))
        Digita(tela.mskcdMunicipio, "9200")
        Digita(tela.mskcdLogradouro, "2")
        Digita(tela.msknmLogradouro, "Avenida de teste")
        ' 9209 is not a registered record, so the grid refuses it and Celula returns False; 9200
        ' is then accepted in the same cell.
        Assert.False(Celula(tela.trgPosicaoLogradouro, 1, 3, "9209"))
        Assert.True(Celula(tela.trgPosicaoLogradouro, 1, 3, "9200"))
        Assert.True(Celula(tela.trgPosicaoLogradouro, 1, 6, "9200"))
        Botao("Grava")
        Assert.Equal("Avenida de teste", Sql("SELECT nmLogradouro FROM Logradouro WHERE cdMunicipio = 9200 AND cdLogradouro = 2"))

        ' The look-up of the municipality's streets brings the second back with its segments; Exclui deletes both.
        Digita(tela.mskcdMunicipio, "9200")
        ' The look-up lists the streets of the municipality just left, and the row whose column
        ' holds "2" is picked.
        Consulta(tela.mskcdLogradouro, "2")
        Assert.Equal("Avenida de teste", tela.msknmLogradouro.Text)
        Assert.Equal(1, CInt(tela.trgPosicaoLogradouro.Rows))
        Botao("Exclui")
        Assert.Null(Sql("SELECT nmLogradouro FROM Logradouro WHERE cdMunicipio = 9200 AND cdLogradouro = 2"))
        Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM PosicaoLogradouro WHERE cdMunicipio = 9200 AND cdLogradouro = 2")))
    End Sub

    ''' <summary>Raises a grid's CellValidate as its editing does; False when the screen refuses the value.</summary>
    Private Shared Function Celula(grade As Object, linha As Integer, coluna As Short, valor As String) As Boolean
        ' Selects the row first, since the handler works on the current row.
        grade.RowIndex = linha
        ' The fourth element starts False. When the handler's fourth parameter is ByRef,
        ' MethodBase.Invoke writes its final value back into this array, so a True there means the
        ' value was refused.
        Dim argumentos As Object() = {linha, coluna, valor, False}
        ' The protected handler is invoked by reflection on the grid's base type, raising the same
        ' validation a typed cell would.
        GetType(PrilaLio.SUGrid).GetMethod("OnCellValidate", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(grade, argumentos)
        Pausa(50)
        Return Not CBool(argumentos(3))
    End Function

    <Fact>
    Public Sub TpDiversaPetIntermediariaLinksATypeToADocument()
        ' The links go before the types and documents they join; two types and two documents are
        ' then seeded.
        Sql("DELETE FROM SAJTipoDiversa_FDFormataDocumento WHERE cdTipoDiversa BETWEEN 9200 AND 9201")
        Sql("DELETE FROM SAJ_TipoDiversa WHERE cdTipoDiversa BETWEEN 9200 AND 9201")
        Sql("DELETE FROM FD_FormataDocumento WHERE cdTipoDocumento = 9200")
        Sql("INSERT INTO SAJ_TipoDiversa (cdTipoDiversa, nmTipoDiversa) VALUES (9200, @p0)", "Diversa de teste")
        Sql("INSERT INTO SAJ_TipoDiversa (cdTipoDiversa, nmTipoDiversa) VALUES (9201, @p0)", "Outra diversa de teste")
        Sql("INSERT INTO FD_FormataDocumento (cdTipoDocumento, nrDocumento, nrSequencia, dsDocumento) VALUES (9200, 9200, 1, @p0)", "Petição de teste")
        Sql("INSERT INTO FD_FormataDocumento (cdTipoDocumento, nrDocumento, nrSequencia, dsDocumento) VALUES (9200, 9201, 1, @p0)", "Outra petição de teste")
        Abre("mnuTpDiversaPetIntermediaria", "frmTpDiversaPetIntermediaria")
        ' Reads the document number linked to a type, with the type passed as @p0.
        Dim leitura As String = "SELECT nrDocumento FROM SAJTipoDiversa_FDFormataDocumento WHERE cdTipoDiversa = @p0"

        ' A type not registered is refused; an empty document is refused.
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        Digita(tela.msktpDiversa, "9209")
        Assert.Contains("Tipo Diversa não cadastrado.", NovaMensagem(mensagens))
        Digita(tela.msktpDiversa, "9200")
        ' Leaving a registered type shows its name in the field's Description.
        Assert.Equal("Diversa de teste", tela.msktpDiversa.Description)
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskcdPetInt))
        Assert.Null(Sql(leitura, 9200))

        ' The document is entered by its description; the link stores its number, 9200 for
        ' "Petição de teste".
        Digita(tela.mskcdPetInt, "Petição de teste")
        Botao("Grava")
        Assert.Equal(9200, CInt(Sql(leitura, 9200)))
        Digita(tela.msktpDiversa, "9201")
        Digita(tela.mskcdPetInt, "Petição de teste")
        Botao("Grava")
        ' Two types may share the same document.
        Assert.Equal(9200, CInt(Sql(leitura, 9201)))

        ' The look-up brings the first type back; left, it loads its document; Grava changes it.
        Consulta(tela.msktpDiversa, "9200")
        Assert.Equal("9200", tela.msktpDiversa.Text)
        Digita(tela.msktpDiversa, "9200")
        Assert.Equal("Petição de teste", tela.mskcdPetInt.Text)
        Digita(tela.mskcdPetInt, "Outra petição de teste")
        Botao("Grava")
        Assert.Equal(9201, CInt(Sql(leitura, 9200)))
        ' The change updated the existing link: one row, now pointing at 9201.
        Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM SAJTipoDiversa_FDFormataDocumento WHERE cdTipoDiversa = 9200")))

        Digita(tela.msktpDiversa, "9201")
        Botao("Exclui")
        Assert.Null(Sql(leitura, 9201))
    End Sub

    <Fact>
    Public Sub PessoaUsuarioLinksOnePersonToOneUser()
        ' Links are removed by either side, since a link of a test user to some other person would
        ' also block the tests.
        Sql("DELETE FROM PessoaUsuario WHERE cdPessoa BETWEEN 9200 AND 9201 OR cdUsuario BETWEEN 920 AND 921")
        Sql("DELETE FROM Pessoa WHERE cdPessoa BETWEEN 9200 AND 9201")
        Sql("DELETE FROM Usuario WHERE CdUsuario BETWEEN 920 AND 921")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa) VALUES (9200, @p0, @p0)", "Pessoa de teste")
        Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa) VALUES (9201, @p0, @p0)", "Outra pessoa de teste")
        Sql("INSERT INTO Usuario (CdUsuario, NmUsuario) VALUES (920, 'TESTE920')")
        Sql("INSERT INTO Usuario (CdUsuario, NmUsuario) VALUES (921, 'TESTE921')")
        Abre("mnuArqParPessoaUsuario", "frmPessoaUsuario")

        ' A person not registered is refused; an empty user is refused.
        Dim mensagens = TorravoPCSessao.Mensagens.Count
        Digita(tela.mskcdPessoa, "9209")
        Assert.Contains("Pessoa não cadastrada!", NovaMensagem(mensagens))
        Digita(tela.mskcdPessoa, "9200")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskcdUsuario))
        Assert.Null(Sql("SELECT cdUsuario FROM PessoaUsuario WHERE cdPessoa = 9200"))

        Digita(tela.mskcdUsuario, "920")
        Botao("Grava")
        Assert.Equal(920, CInt(Sql("SELECT cdUsuario FROM PessoaUsuario WHERE cdPessoa = 9200")))
        ' A user already linked to another person is refused.
        Digita(tela.mskcdPessoa, "9201")
        Digita(tela.mskcdUsuario, "920")
        mensagens = TorravoPCSessao.Mensagens.Count
        Botao("Grava")
        ' User 920 is already linked to 9200, so linking it to 9201 is refused.
        Assert.Contains("Vínculo não permitido. Usuário já está vinculado a uma pessoa!", NovaMensagem(mensagens))
        Digita(tela.mskcdPessoa, "9201")
        Digita(tela.mskcdUsuario, "921")
        Botao("Grava")
        Assert.Equal(921, CInt(Sql("SELECT cdUsuario FROM PessoaUsuario WHERE cdPessoa = 9201")))

        ' The look-up brings the first person back with the user; Exclui deletes the second link.
        Consulta(tela.mskcdPessoa, "9200", "Pessoa de teste")
        Assert.Equal("920", tela.mskcdUsuario.Text)
        Botao("Limpa")
        Digita(tela.mskcdPessoa, "9201")
        Assert.Equal("921", tela.mskcdUsuario.Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT cdUsuario FROM PessoaUsuario WHERE cdPessoa = 9201"))

        ' A save of the existing pair cancelled at its authorisation leaves the next new pair to be inserted.
        Sql("INSERT INTO PermissaoGravacaoExclusao (CdUsuario, ChOpcao, InGravacaoNegada, InExclusaoNegada, tpPermissao, inAutorizacaoGravacao) VALUES (@p0, '100071000', 'N', 'N', 1, -1)", modTALMERIA.glbCdUsuario)
        Try
            Digita(tela.mskcdPessoa, "9200")
            ' Registers an action that presses Cancel on the authorisation window as soon as it
            ' opens, so the save in the next step is cancelled.
            TorravoPCMenuTests.QuandoAbrir("frmAutorizacao", Sub(f) TorravoPCApoioConsultas.ClicaX(CObj(f).cmdCancela))
            Botao("Grava")
        Finally
            Sql("DELETE FROM PermissaoGravacaoExclusao WHERE CdUsuario = @p0 AND ChOpcao = '100071000'", modTALMERIA.glbCdUsuario)
        End Try
        ' 9201's link was deleted above, so this pair is new and must be inserted despite the
        ' cancelled save before it.
        Digita(tela.mskcdPessoa, "9201")
        Digita(tela.mskcdUsuario, "921")
        Botao("Grava")
        Assert.Equal(921, CInt(Sql("SELECT cdUsuario FROM PessoaUsuario WHERE cdPessoa = 9201")))
    End Sub

    <Fact>
    Public Sub CustomizacaoAgendaKeepsTheAgendaOfTheUsersPersonAndWhoMaySeeIt()
        ' Snapshot of every person-user link, restored in the Finally because ADMIN's link is
        ' removed and replaced here.
        Dim vinculos As DataTable = Tabela("PessoaUsuario")
        ' CInt on Nothing gives 0, so the later steps would run for user 0 if no user named ADMIN
        ' existed.
        Dim usuario As Integer = CInt(Sql("SELECT CdUsuario FROM Usuario WHERE NmUsuario = 'ADMIN'"))
        Sql("DELETE FROM AgendaAutorizacao WHERE cdPessoaAgenda BETWEEN 9210 AND 9212")
        Sql("DELETE FROM AgendaCustomizacao WHERE cdPessoa BETWEEN 9210 AND 9212")
        Sql("DELETE FROM Pessoa WHERE cdPessoa BETWEEN 9210 AND 9212")
        For Each pessoa In {9210, 9211, 9212}
            Sql("INSERT INTO Pessoa (cdPessoa, nmPessoa, naPessoa) VALUES (@p0, @p1, @p1)", pessoa, "Pessoa " & pessoa)
        Next
        ' With no person linked to the user, the agenda menu refuses the screen.
        Sql("DELETE FROM PessoaUsuario WHERE cdUsuario = @p0", usuario)
        Try
            ' Without a person linked to the user the menu refuses the screen.
            Dim mensagens = TorravoPCSessao.Mensagens.Count
            DirectCast(CallByName(TorravoPCSessao.Principal, "mnuArqParCustomizacaoAgenda", CallType.Get), ToolStripMenuItem).PerformClick()
            Pausa(300)
            Assert.Contains("esteja vinculado a uma pessoa", NovaMensagem(mensagens))

            ' Person 9210 becomes the owner of the agenda the screen opens.
            Sql("INSERT INTO PessoaUsuario (cdPessoa, cdUsuario) VALUES (9210, @p0)", usuario)
            Abre("mnuArqParCustomizacaoAgenda", "frmCustomizacaoAgenda")
            ' An empty number of days is refused; the owner cannot be given his own agenda.
            Digita(tela.mskHrAlerta, "01:30")
            Botao("Grava")
            Assert.True(Obrigatorio(tela.mskqtdAgendaVer))
            Assert.Null(Sql("SELECT qtDiasVerAgenda FROM AgendaCustomizacao WHERE cdPessoa = 9210"))
            Digita(tela.mskqtdAgendaVer, "5")
            mensagens = TorravoPCSessao.Mensagens.Count
            ' The owner cannot authorise himself, so the grid refuses 9210.
            Assert.False(Celula(tela.trgDisponibilizaAgenda, 1, 1, "9210"))
            Assert.Contains("pertence a pessoa proprietária desta agenda", NovaMensagem(mensagens))

            Assert.True(Celula(tela.trgDisponibilizaAgenda, 1, 1, "9211"))
            ' "Sim" in column 3 gives inManutencao 'S' for 9211; the second row is left without
            ' it.
            Assert.True(Celula(tela.trgDisponibilizaAgenda, 1, 3, "Sim"))
            ' Adds grid row 2 as the grid's own insert would, so the next cell can be set on it.
            GetType(PrilaLio.SUGrid).GetMethod("OnRowInsert", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tela.trgDisponibilizaAgenda, {2})
            Assert.True(Celula(tela.trgDisponibilizaAgenda, 2, 1, "9212"))
            Botao("Grava")
            Assert.Equal(5, CInt(Sql("SELECT qtDiasVerAgenda FROM AgendaCustomizacao WHERE cdPessoa = 9210")))
            Assert.Equal("S", Sql("SELECT inManutencao FROM AgendaAutorizacao WHERE cdPessoaAgenda = 9210 AND cdPessoaAutorizada = 9211"))
            ' Two authorisations: 9211 with the flag and 9212 without.
            Assert.Equal(2, CInt(Sql("SELECT COUNT(*) FROM AgendaAutorizacao WHERE cdPessoaAgenda = 9210")))

            ' The screen reads them back; Exclui deletes the customisation and its authorisations.
            Assert.Equal("5", tela.mskqtdAgendaVer.Text)
            tela.trgDisponibilizaAgenda.RowIndex = 2
            Assert.Equal("9212", Trim(CStr(tela.trgDisponibilizaAgenda.ColumnText(1))))
            ' Shift+Delete on the first row drops 9211; 9212 moves up with its own flag.
            tela.trgDisponibilizaAgenda.RowIndex = 1
            DirectCast(tela.trgDisponibilizaAgenda, Control).Focus()
            XDoTool("key shift+Delete")
            Assert.True(TorravoPCSessao.Espera(Function() Trim(CStr(tela.trgDisponibilizaAgenda.ColumnText(1))) = "9212", 5))
            Botao("Grava")
            ' After the delete, a single row is left, so CONCAT gives the person and the flag of
            ' that one authorisation.
            Assert.Equal("9212 N", Sql("SELECT CONCAT(cdPessoaAutorizada, ' ', inManutencao) FROM AgendaAutorizacao WHERE cdPessoaAgenda = 9210"))
            Botao("Exclui")
            Assert.Null(Sql("SELECT qtDiasVerAgenda FROM AgendaCustomizacao WHERE cdPessoa = 9210"))
            Assert.Equal(0, CInt(Sql("SELECT COUNT(*) FROM AgendaAutorizacao WHERE cdPessoaAgenda = 9210")))
        Finally
            ' Restores the links whatever happened, including ADMIN's original one.
            Repoe("PessoaUsuario", vinculos)
        End Try
    End Sub

    <Fact>
    Public Sub TipoPessoaKeepsItsRowsAndLocksTheProgramsOwnTypes()
        Sql("DELETE FROM TipoPessoa WHERE inTipoPessoa BETWEEN 92 AND 93")
        Abre("mnuTipoPessoa", "frmTipoPessoa")

        ' The types up to 50 are the program's own: neither saved nor deleted.
        Digita(tela.mskinTipoPessoa, "1")
        ' Type 1 lies in the program's own range, so both buttons are disabled once it loads.
        Assert.False(CBool(tela.sbbButtonBar.ButtonEnabled("Grava")))
        Assert.False(CBool(tela.sbbButtonBar.ButtonEnabled("Exclui")))
        ' Cleared so the next code starts from an empty screen with the buttons enabled again.
        Botao("Limpa")

        ' An empty description is refused.
        Digita(tela.mskinTipoPessoa, "92")
        Botao("Grava")
        Assert.True(Obrigatorio(tela.mskdsTipoPessoa))
        Assert.Null(Sql("SELECT dsTipoPessoa FROM TipoPessoa WHERE inTipoPessoa = 92"))

        Digita(tela.mskdsTipoPessoa, "cliente de teste")
        Botao("Grava")
        ' Typed in lower case and stored capitalised.
        Assert.Equal("Cliente de teste", Sql("SELECT dsTipoPessoa FROM TipoPessoa WHERE inTipoPessoa = 92"))
        Digita(tela.mskinTipoPessoa, "93")
        Digita(tela.mskdsTipoPessoa, "Parte de teste")
        Botao("Grava")
        Assert.Equal("Parte de teste", Sql("SELECT dsTipoPessoa FROM TipoPessoa WHERE inTipoPessoa = 93"))

        ' The look-up brings the first back; Grava updates it.
        Consulta(tela.mskinTipoPessoa, "92")
        Assert.Equal("Cliente de teste", tela.mskdsTipoPessoa.Text)
        Digita(tela.mskdsTipoPessoa, "Cliente alterado")
        Botao("Grava")
        Assert.Equal("Cliente alterado", Sql("SELECT dsTipoPessoa FROM TipoPessoa WHERE inTipoPessoa = 92"))

        Digita(tela.mskinTipoPessoa, "93")
        Assert.Equal("Parte de teste", tela.mskdsTipoPessoa.Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsTipoPessoa FROM TipoPessoa WHERE inTipoPessoa = 93"))
    End Sub

    <Fact>
    Public Sub TipoArquivoKeepsItsRowsAndRefusesAnEmptyExtension()
        Sql("DELETE FROM TipoArquivo WHERE cdArquivo BETWEEN 92 AND 93")
        Abre("mnuTipoArquivo", "frmTipoArquivo")

        ' An empty extension is refused.
        Digita(Campo("mskcdArquivo"), "92")
        Digita(Campo("mskdsArquivo"), "planilha teste")
        Botao("Grava")
        Assert.True(Obrigatorio(Campo("mskExtensao")))
        Assert.Null(Sql("SELECT dsArquivo FROM TipoArquivo WHERE cdArquivo = 92"))

        Digita(Campo("mskExtensao"), "xls")
        Botao("Grava")
        ' The extension is stored upper-cased ("xls" becomes "XLS") and the description
        ' capitalised.
        Assert.Equal("XLS", Sql("SELECT dsExtensao FROM TipoArquivo WHERE cdArquivo = 92 AND dsArquivo = @p0", "Planilha teste"))
        Digita(Campo("mskcdArquivo"), "93")
        Digita(Campo("mskdsArquivo"), "Texto de teste")
        Digita(Campo("mskExtensao"), "TXT")
        Botao("Grava")
        Assert.Equal("Texto de teste", Sql("SELECT dsArquivo FROM TipoArquivo WHERE cdArquivo = 93"))

        ' The look-up brings the first back; Grava updates it.
        Consulta(Campo("mskcdArquivo"), "92")
        ' The look-up loads the whole row, including the stored upper-case extension.
        Assert.Equal("XLS", Campo("mskExtensao").Text)
        Digita(Campo("mskExtensao"), "ods")
        Botao("Grava")
        Assert.Equal("ODS", Sql("SELECT dsExtensao FROM TipoArquivo WHERE cdArquivo = 92"))

        Digita(Campo("mskcdArquivo"), "93")
        Assert.Equal("Texto de teste", Campo("mskdsArquivo").Text)
        Botao("Exclui")
        Assert.Null(Sql("SELECT dsArquivo FROM TipoArquivo WHERE cdArquivo = 93"))
    End Sub

    <Fact>
    Public Sub TipoArquivoKeepsAFourLetterExtension()
        Sql("DELETE FROM TipoArquivo WHERE cdArquivo BETWEEN 92 AND 93")
        Abre("mnuTipoArquivo", "frmTipoArquivo")
        Digita(Campo("mskcdArquivo"), "92")
        Digita(Campo("mskdsArquivo"), "Certidao")
        Digita(Campo("mskExtensao"), "docx")
        Botao("Grava")
        ' A four-letter extension is kept whole, and upper-cased like the three-letter ones.
        Assert.Equal("DOCX", Sql("SELECT dsExtensao FROM TipoArquivo WHERE cdArquivo = 92"))
    End Sub

    ''' <summary>
    ''' Copies every row and column of the table, ID included, into a DataTable; the adapter opens
    ''' and closes its own connection.
    ''' </summary>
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
        ' Empties the table, then inserts each saved row without the ID column. Column k goes in
        ' as @pk, in the same order as the column list. DBNull values pass through Sql unchanged,
        ' since they are not Nothing. An empty snapshot leaves the table empty.
        Sql("DELETE FROM " & nome)
        Dim colunas = dados.Columns.Cast(Of DataColumn)().Where(Function(c) c.ColumnName <> "ID").ToList()
        For Each linha As DataRow In dados.Rows
            Sql("INSERT INTO " & nome & " (" & String.Join(", ", colunas.Select(Function(c) c.ColumnName)) & ") VALUES (" &
                String.Join(", ", colunas.Select(Function(c, i) "@p" & i)) & ")", colunas.Select(Function(c) linha(c)).ToArray())
        Next
    End Sub

End Class
