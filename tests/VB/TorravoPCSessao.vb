Imports System.Data.SqlClient
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports LannoLia
Imports VBLibrary
Imports Xunit

''' <summary>
''' The session that 019's Sub Main (modPCPROJET.26) and its login leave, for tests that begin behind the licence
''' check: the program's start, its PCCETIL.INI pointing at the SQL Server replacement (port SQLSERVER_STUB_PORT,
''' 14330 by default), the database opened as Main opens it with the checks Main makes before and after the licence
''' (funZerada, supAtualizacaoTabelasSuporte, funControleVersao), then what a passing licence check sets (the expiry
''' date) and the login of ADMIN; no licence key is made. The program's modules and forms are
''' Friend, so they are reached by name. Messages go to Mensagens instead of a modal box; questions get Resposta.
''' </summary>
Friend Module TorravoPCSessao

    Public ReadOnly Programa As Assembly = Assembly.Load("PC")

    ''' <summary>The program's desktop host, with the messages kept and the answers to questions given by the test.</summary>
    Public Class Host
        Inherits clsTALMERIAWin

        Public Pasta As String
        Public ReadOnly Mensagens As New List(Of String)
        Public Resposta As Integer = vbYes
        ''' <summary>The program's own message boxes show too, and the user answers them.</summary>
        Public Caixas As Boolean

        Public Overrides Function supCaminhoAplicacao() As String
            Return Pasta
        End Function

        Public Overrides Sub supMsgBox(parMensagem As String, parEstilo As Integer, parTitulo As String)
            Mensagens.Add(parMensagem)
            If Caixas Then MyBase.supMsgBox(parMensagem, parEstilo, parTitulo)
        End Sub

        Public Overrides Sub supSMsgBox(parMsg As String, parOpcoes As Integer)
            Mensagens.Add(parMsg)
            If Caixas Then MyBase.supSMsgBox(parMsg, parOpcoes)
        End Sub

        Public Overrides Function supFMsgBox(parMsg As String, parOpcoes As Integer, parOpcaoPadrao As Integer) As Integer
            Mensagens.Add(parMsg)
            If Caixas Then Return MyBase.supFMsgBox(parMsg, parOpcoes, parOpcaoPadrao)
            Return Resposta
        End Function
    End Class

    Public Sessao As Host

    ''' <summary>
    ''' Exceptions that escaped the program's event handlers. Without a handler Mono's Windows Forms ends the application
    ''' on them (Application.Exit, whose closing main window then asks its exit question); kept here, tests check them.
    ''' </summary>
    Public ReadOnly Falhas As New List(Of Exception)
    Private _falhasLigadas As Boolean

    Public ReadOnly Property Mensagens As List(Of String)
        Get
            Return Sessao.Mensagens
        End Get
    End Property

    ''' <summary>Calls a routine of one of the program's modules (modPCPROJET, modRotinas ...).</summary>
    Public Function Chama(modulo As String, rotina As String, ParamArray argumentos As Object()) As Object
        Dim tipo As Type = Programa.GetType("Torravo.PC." & modulo, True)
        Return tipo.GetMethod(rotina, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, argumentos)
    End Function

    Private Function Campo(modulo As String, nome As String) As Object
        Dim tipo As Type = Programa.GetType("Torravo.PC." & modulo, True)
        Dim membro = tipo.GetField(nome, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static)
        If membro IsNot Nothing Then Return membro.GetValue(Nothing)
        Return tipo.GetProperty(nome, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Function

    ''' <summary>The program's default instance of a form (My.Forms), as its menus and screens use it.</summary>
    Public Function Formulario(nome As String) As Form
        Dim projeto As Type = Programa.GetType("Torravo.PC.My.MyProject", True)
        Dim formularios As Object = projeto.GetProperty("Forms", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).GetValue(Nothing)
        Return DirectCast(formularios.GetType().GetProperty(nome).GetValue(formularios), Form)
    End Function

    ''' <summary>The main window, as Main leaves it after the login.</summary>
    Public ReadOnly Property Principal As Object
        Get
            Return Formulario("mdiPrincipal")
        End Get
    End Property

    ''' <summary>An item of the main window's menus by its name (mnuArqTabArea ...), Public or Friend as the designer declares it.</summary>
    Public Function Menu(nome As String) As ToolStripMenuItem
        Dim mdi As Form = Formulario("mdiPrincipal")
        Return DirectCast(mdi.GetType().GetProperty(nome, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(mdi), ToolStripMenuItem)
    End Function

    ''' <summary>Opens the session: Main up to the licence check, what a passing check sets, Main after it, the login.</summary>
    Public Sub Abre()
        If Not _falhasLigadas Then
            AddHandler Application.ThreadException, Sub(o, e) Falhas.Add(e.Exception)
            _falhasLigadas = True
        End If
        Falhas.Clear()
        _vigia = New System.Windows.Forms.Timer With {.Interval = 1000}
        AddHandler _vigia.Tick, AddressOf Vigia
        _vigia.Start()
        Sessao = New Host With {.Pasta = Path.Combine(Path.GetTempPath(), "TorravoPC" & Guid.NewGuid().ToString("N").Substring(0, 8))}
        Directory.CreateDirectory(Sessao.Pasta)
        modTALMERIA.supConfiguraTALMERIA(Sessao)

        ' Main, before the licence check.
        Dim versao As Integer = CInt(Campo("modPCPROJET", "VERSAO_ATUAL"))
        Assert.True(CBool(Campo("modRotinas", "glbRotinas").Inicializa("PCcetil", versao)))
        modTALMERIA.glbGenericas.CodigoIdentificadorSistema = "PCcetil"
        modTALMERIA.glbnmSistema = "GARMETIX PC - Procuradoria"
        modTALMERIA.glbDiasPreservaLogSeguranca = 1

        Dim porta As String = If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        Dim ini As String = Path.Combine(Sessao.Pasta, "PCCETIL.INI")
        File.WriteAllLines(ini, {"[DATABASE]", "PATH=" & Sessao.Pasta, "PLATAFORMA=2", "",
                                 "[ODBC]", "DRIVER=SQL Server", "SERVER=127.0.0.1," & porta, "DATABASE=PCARCETIL", "UID=sa", "PWD=", "COMPAT=FALSE"})
        Assert.True(modTALMERIA.supLePathSistema("", ini, False))
        ' Main names the file beside the exe ("PCCETIL.INI"); a folder is written as the program writes it, with "\".
        Assert.True(modSUSQL.supAbreBancoDadosODBC(ini.Replace("/", "\")))
        modSUSQL.glbDataBaseODBC.QueryTimeout = 3600
        Assert.Equal(CInt(Plataforma.SQLServer), CInt(modSUSQL.glbPlataforma))

        Dim versaoZerada As Integer = 0
        Dim argumentos As Object() = {versaoZerada}
        Assert.True(CBool(Chama("modPCPROJET", "funZerada", argumentos)))
        versaoZerada = CInt(argumentos(0))
        Assert.True(modTALMERIA.supAtualizacaoTabelasSuporte(False))

        ' Main, after the licence check: version control (the schema is current), the main window (shown disabled until
        ' the login and then given the focus, as Main does: none of its controls has it), the login.
        Assert.NotEqual(0, CInt(Chama("modPCPROJET", "funControleVersao", True, versaoZerada)))
        Dim mdi As Form = Formulario("mdiPrincipal")
        mdi.Enabled = False
        modTALMERIA.glbGenericas.MDI = mdi
        mdi.Show()
        Dim autenticacao As New clsAutenticacao
        Assert.True(autenticacao.Inicializa(modTALMERIA.glbDatabase))
        Assert.True(autenticacao.Autentica("ADMIN", "admin"))
        modTALMERIA.supOKSenha()
        ' What a passing VerificaLicencaUsoChavePublica leaves that the screens read: the expiry date of the licence,
        ' which every authorisation checks (supDataAtualExpirada). The login reads it again from Parametros, which
        ' holds no licence here, so it is set after the login. The check itself is not run.
        modTALMERIA.glbDtExpiracao = Format(Today.AddYears(1), "dd/MM/yyyy")
        modTALMERIA.glbGenericas.PropriedadeTemporaria("VisualizacaoRelatorios") = True
        modTALMERIA.glbGenericas.PropriedadeTemporaria("DuplaCustodiaAcao") = True
        mdi.Enabled = True
        DirectCast(mdi, VB6Form).SetFocus()
        Application.AddMessageFilter(Teclas)
        Espera(Function() mdi.Visible, 5)
    End Sub

    ''' <summary>
    ''' Keys as the program's message loop takes them: Mono's Application.DoEvents (the session's Espera) hands key
    ''' messages straight to the control, while Application.Run, as .NET's DoEvents, first lets the control and its form
    ''' pre-process them (Tab moves to the next field, whose Leave check runs). While no modal window runs its own loop,
    ''' this does the same for the session's pumping, from Abre to Fecha.
    ''' </summary>
    Private Class Teclado
        Implements IMessageFilter

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            If m.Msg < &H100 OrElse m.Msg > &H108 Then Return False
            If Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal) Then Return False
            Dim controle As Control = Control.FromHandle(m.HWnd)
            ' A key sent to no window (the focus on none) goes nowhere, as in the program's loop.
            If controle Is Nothing Then Return False
            Return controle.PreProcessControlMessage(m) = PreProcessControlState.MessageProcessed
        End Function
    End Class

    Private ReadOnly Teclas As New Teclado

    ''' <summary>Runs the message loop until parCondicao holds or parSegundos pass; True when it held.</summary>
    Public Function Espera(parCondicao As Func(Of Boolean), parSegundos As Integer) As Boolean
        Dim fim As Date = Now.AddSeconds(parSegundos)
        Do
            Application.DoEvents()
            If parCondicao() Then Return True
            Thread.Sleep(20)
        Loop While Now < fim
        Return parCondicao()
    End Function

    ''' <summary>
    ''' Runs xdotool: keys and clicks go through the X server, as the user's do; the program's messages run meanwhile. One
    ''' that hangs is ended, not left to press keys later. X refuses the focus to a window that it does not show yet
    ''' (BadMatch, and xdotool ends with 1): a chain that begins by focusing a window is run again, for 5 s at most.
    ''' </summary>
    Public Sub XDoTool(argumentos As String)
        Dim ate As Date = Now.AddSeconds(5)
        Dim codigo As Integer
        Do
            Using p = Process.Start(New ProcessStartInfo("xdotool", argumentos) With {.UseShellExecute = False})
                If Espera(Function() p.HasExited, 10) Then codigo = p.ExitCode Else p.Kill()
            End Using
            Dim fim As Date = Now.AddMilliseconds(200)
            Espera(Function() Now > fim, 1)
        Loop While codigo <> 0 AndAlso argumentos.StartsWith("windowfocus") AndAlso Now < ate
    End Sub

    ''' <summary>
    ''' Waits until the window has been drawn (a Paint of it has run, its first one included), as its user waits to see it
    ''' before typing: keys typed before a window's first paint are lost where that paint lays its fields out anew (a
    ''' look-up's search field) or moves the caret (the login). False when it is not drawn in the seconds given.
    ''' </summary>
    Public Function Desenhada(janela As Form, segundos As Integer) As Boolean
        Dim pintou As Boolean
        Dim pinta As PaintEventHandler = Sub() pintou = True
        AddHandler janela.Paint, pinta
        Try
            janela.Invalidate()
            Return Espera(Function() pintou, segundos)
        Finally
            RemoveHandler janela.Paint, pinta
        End Try
    End Function

    ''' <summary>
    ''' Presses keys (an xdotool chain: "key Escape") in a window as its user does: once X gives it the focus (asked again
    ''' while X refuses it, before it shows the window), apart from the test's pumping, so that the window's own message
    ''' loop takes them, as the program's (a modal window's loop lets its form pre-process them). Returns at once.
    ''' </summary>
    Public Sub Pressiona(janela As Form, teclas As String)
        Process.Start(New ProcessStartInfo("sh", $"-c ""for i in $(seq 50); do xdotool windowfocus --sync {janela.Handle.ToInt64()} {teclas} 2>/dev/null && break; sleep 0.2; done""") With {.UseShellExecute = False}).Dispose()
    End Sub

    ''' <summary>
    ''' The viewer's window whose title holds the name closed, as its user does: False when none opened in 20 s. The
    ''' top-level windows' titles (WM_NAME) are asked of the X server all at once and read after, so that a look takes one
    ''' wait for the server however many windows it holds (late in a full run, some 12,000 top-level windows of the
    ''' program: xdotool's look, a wait for each, took seconds); one gone meanwhile gives no title (XCB answers no reply,
    ''' where xdotool's look ended with BadWindow). It returns once the server has closed the window's program (a request
    ''' still unread when the connection closes is dropped).
    ''' </summary>
    Public Function FechaVisor(nome As String) As Boolean
        Dim tela As Integer
        Dim conexao As IntPtr = xcb_connect(IntPtr.Zero, tela)
        Try
            Dim raiz As Integer = Runtime.InteropServices.Marshal.ReadInt32(xcb_setup_roots_iterator(xcb_get_setup(conexao)).Tela)
            Dim fim As Date = Now.AddSeconds(20)
            Do
                Dim arvore As IntPtr = xcb_query_tree_reply(conexao, xcb_query_tree(conexao, raiz), IntPtr.Zero)
                Dim janelas(xcb_query_tree_children_length(arvore) - 1) As Integer
                Runtime.InteropServices.Marshal.Copy(xcb_query_tree_children(arvore), janelas, 0, janelas.Length)
                free(arvore)
                Dim pedidos As Integer() = janelas.Select(Function(j) xcb_get_property(conexao, 0, j, 39, 0, 0, 256)).ToArray()
                Dim achada As Integer = 0
                For i As Integer = 0 To janelas.Length - 1
                    Dim resposta As IntPtr = xcb_get_property_reply(conexao, pedidos(i), IntPtr.Zero)
                    If resposta = IntPtr.Zero Then Continue For
                    Dim titulo(xcb_get_property_value_length(resposta) - 1) As Byte
                    Runtime.InteropServices.Marshal.Copy(xcb_get_property_value(resposta), titulo, 0, titulo.Length)
                    free(resposta)
                    If achada = 0 AndAlso Text.Encoding.GetEncoding(28591).GetString(titulo).Contains(nome) Then achada = janelas(i)
                Next
                If achada <> 0 Then
                    free(xcb_request_check(conexao, xcb_kill_client_checked(conexao, achada)))
                    Return True
                End If
                Thread.Sleep(200)
            Loop While Now < fim
            Return False
        Finally
            xcb_disconnect(conexao)
        End Try
    End Function

    ' The X server's own protocol library (libxcb, under Xlib), for FechaVisor; a request's cookie is its number.
    Private Structure Telas
        Public Tela As IntPtr
        Public Restantes As Integer
        Public Indice As Integer
    End Structure
    Private Declare Function xcb_connect Lib "libxcb.so.1" (nome As IntPtr, ByRef tela As Integer) As IntPtr
    Private Declare Function xcb_get_setup Lib "libxcb.so.1" (conexao As IntPtr) As IntPtr
    Private Declare Function xcb_setup_roots_iterator Lib "libxcb.so.1" (setup As IntPtr) As Telas
    Private Declare Function xcb_query_tree Lib "libxcb.so.1" (conexao As IntPtr, janela As Integer) As Integer
    Private Declare Function xcb_query_tree_reply Lib "libxcb.so.1" (conexao As IntPtr, pedido As Integer, erro As IntPtr) As IntPtr
    Private Declare Function xcb_query_tree_children Lib "libxcb.so.1" (resposta As IntPtr) As IntPtr
    Private Declare Function xcb_query_tree_children_length Lib "libxcb.so.1" (resposta As IntPtr) As Integer
    Private Declare Function xcb_get_property Lib "libxcb.so.1" (conexao As IntPtr, apaga As Byte, janela As Integer, propriedade As Integer, tipo As Integer, inicio As Integer, tamanho As Integer) As Integer
    Private Declare Function xcb_get_property_reply Lib "libxcb.so.1" (conexao As IntPtr, pedido As Integer, erro As IntPtr) As IntPtr
    Private Declare Function xcb_get_property_value Lib "libxcb.so.1" (resposta As IntPtr) As IntPtr
    Private Declare Function xcb_get_property_value_length Lib "libxcb.so.1" (resposta As IntPtr) As Integer
    Private Declare Function xcb_kill_client_checked Lib "libxcb.so.1" (conexao As IntPtr, recurso As Integer) As Integer
    Private Declare Function xcb_request_check Lib "libxcb.so.1" (conexao As IntPtr, pedido As Integer) As IntPtr
    Private Declare Sub xcb_disconnect Lib "libxcb.so.1" (conexao As IntPtr)
    Private Declare Sub free Lib "libc.so.6" (dados As IntPtr)

    ''' <summary>
    ''' Runs an action while the user answers each modal window that shows meanwhile (a message box, a file dialog) with a
    ''' key, pressed through the X server once the window is up; while it stays, the user gives it the X focus, clicks into
    ''' it and presses again (no window manager activates it: under load a key pressed before the window had the focus, or
    ''' while the X focus was on no window, went elsewhere).
    ''' </summary>
    Public Sub Responde(tecla As String, acao As Action)
        Dim respondidas As New Dictionary(Of Form, Date)
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler relogio.Tick,
            Sub()
                Dim janela As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso (Not respondidas.ContainsKey(f) OrElse Now > respondidas(f)))
                If janela Is Nothing Then Return
                Dim janelaX As String = janela.Handle.ToInt64().ToString()
                Dim clique As String = If(respondidas.ContainsKey(janela), "windowfocus " & janelaX & " mousemove --window " & janelaX & " 5 5 click 1 sleep 0.3 ", "")
                respondidas(janela) = Now.AddSeconds(3)
                Process.Start(New ProcessStartInfo("xdotool", "sleep 0.5 " & clique & "key " & tecla) With {.UseShellExecute = False}).Dispose()
            End Sub
        relogio.Start()
        Try
            acao()
        Finally
            relogio.Dispose()
        End Try
    End Sub

    ''' <summary>The main window takes the screen, as a window manager maximizes it (none runs under Xvfb).</summary>
    Public Sub Maximiza()
        DirectCast(Principal, Form).Bounds = Screen.PrimaryScreen.Bounds
        Espera(Function() False, 0)
    End Sub

    ''' <summary>Clicks a point of a control with the mouse (vezes 2: a double click), the main window maximized.</summary>
    Public Sub Clica(controle As Control, ponto As Drawing.Point, Optional vezes As Integer = 1)
        Maximiza()
        Dim p As Drawing.Point = controle.PointToScreen(ponto)
        XDoTool("mousemove " & p.X & " " & p.Y & " click --repeat " & vezes & " --delay 100 1")
    End Sub

    ''' <summary>The pixels (ARGB) that the screen shows in a part of a control, read from the X server.</summary>
    Public Function Pixels(controle As Control, parte As Drawing.Rectangle) As Integer()
        Using figura As New Drawing.Bitmap(parte.Width, parte.Height), desenho = Drawing.Graphics.FromImage(figura)
            desenho.CopyFromScreen(controle.PointToScreen(parte.Location), Drawing.Point.Empty, parte.Size)
            Return (From y In Enumerable.Range(0, parte.Height) From x In Enumerable.Range(0, parte.Width) Select figura.GetPixel(x, y).ToArgb()).ToArray()
        End Using
    End Function

    ''' <summary>
    ''' Closes a screen as its user does with the window's close box, answering parResposta ("Yes") to the question a
    ''' message box may ask on the way (a button bar with Grava enabled asks whether to leave unsaved data). True when
    ''' the screen is gone.
    ''' </summary>
    Public Function FechaTela(tela As Form, Optional parResposta As String = "Yes") As Boolean
        Dim relogio As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler relogio.Tick,
            Sub()
                Dim caixa As Form = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.GetType().Name.Contains("MessageBox"))
                Dim botao As Button = caixa?.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = parResposta)
                If botao IsNot Nothing Then botao.PerformClick()
            End Sub
        relogio.Start()
        Try
            tela.Close()
            Return Espera(Function() tela.IsDisposed OrElse Not tela.Visible, 10)
        Finally
            relogio.Stop()
            relogio.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Leaves as the program leaves after a logout: the main window unloads without its exit question (no password
    ''' given) and closes the workspace; LannoLia gets its session objects back for the next test.
    ''' </summary>
    Public Sub Fecha()
        ' What a test waited for is not watched in the next one (the program shows a form kept loaded again).
        TorravoPCMenuTests._relogios.ForEach(Sub(r) r.Dispose())
        TorravoPCMenuTests._relogios.Clear()
        _vigia?.Dispose()
        _modais.Clear()
        Dim protecaoTela As clsProtecaoTela = modTALMERIA.glbProtecaoTela
        Dim hierarquiaMenus As clsHierarquiaMenus = modTALMERIA.glbHierarquiaMenus
        Dim mdi As Form = Formulario("mdiPrincipal")
        Application.RemoveMessageFilter(Teclas)
        modTALMERIA.glbInformouSenha = 0
        For Each janela As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
            Try
                If janela IsNot mdi Then janela.Hide()
                VB6Methods.Unload6(janela)
                janela.Dispose()
            Catch
            End Try
        Next
        ' The main window's unload closed the workspace and let go of LannoLia's session objects.
        modTALMERIA.glbGenericas = New clsGenericas
        ' The GD notification of the status bar (made once, for the first main window) goes with its window.
        Dim notificacao As FieldInfo = GetType(clsNotificacaoGD).GetField("shaInstancia", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim anterior As Object = notificacao.GetValue(Nothing)
        If anterior IsNot Nothing Then DirectCast(anterior.GetType().GetProperty("glfTimer", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(anterior), IDisposable)?.Dispose()
        notificacao.SetValue(Nothing, Nothing)
        modTALMERIA.glbHierarquiaMenus = hierarquiaMenus
        modTALMERIA.glbProtecaoTela = protecaoTela
        modSUSQL.glbWorkSpace = Nothing
        Try
            modSUSQL.glbDataBaseODBC.Close()
        Catch
        End Try
        SqlConnection.ClearAllPools()
        Directory.Delete(Sessao.Pasta, True)
        If _presas.Count > 0 Then
            Dim presas As String = String.Join(", ", _presas)
            _presas.Clear()
            Throw New TimeoutException("Still shown a minute after they showed, and hidden: " & presas)
        End If
    End Sub

    Private _vigia As System.Windows.Forms.Timer
    Private ReadOnly _modais As New Dictionary(Of Form, Date)
    Private ReadOnly _presas As New List(Of String)

    ''' <summary>
    ''' A modal window nests in the test's click or key that opened it: one still shown a minute after it showed (what
    ''' would answer it lost) is a failure (in Falhas, and Fecha's), and hidden, so that the click returns and the test
    ''' fails instead of hanging the run.
    ''' </summary>
    Private Sub Vigia(sender As Object, e As EventArgs)
        For Each janela In _modais.Keys.Where(Function(f) f.IsDisposed OrElse Not f.Visible).ToList()
            _modais.Remove(janela)
        Next
        For Each janela In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal AndAlso f.Visible).ToList()
            Dim desde As Date
            If Not _modais.TryGetValue(janela, desde) Then
                _modais(janela) = Now
            ElseIf Now > desde.AddMinutes(1) Then
                _presas.Add(janela.GetType().Name & " (" & janela.Text & ")")
                Falhas.Add(New TimeoutException(janela.GetType().Name & " still shown a minute after it showed: " & janela.Text))
                janela.Hide()
            End If
        Next
    End Sub

    ''' <summary>
    ''' The machine's viewer, seen by a test: an xdg-open put first on this process's PATH (which the program's openings
    ''' and the processes they start read) notes what it is asked to open instead of showing it; Dispose puts the PATH back.
    ''' </summary>
    Public Class Visor
        Implements IDisposable

        Private ReadOnly _pasta As String = Path.Combine(Path.GetTempPath(), "visor" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Private ReadOnly _path As String = Environment.GetEnvironmentVariable("PATH")

        Public Sub New()
            Directory.CreateDirectory(_pasta)
            File.WriteAllText(Path.Combine(_pasta, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & _pasta & "/abertos""" & vbLf)
            Process.Start(New ProcessStartInfo("chmod", "+x " & _pasta & "/xdg-open") With {.UseShellExecute = False}).WaitForExit()
            Environment.SetEnvironmentVariable("PATH", _pasta & ":" & _path)
        End Sub

        ''' <summary>What the viewer was asked to open, waited for a while (the opening runs apart from the program).</summary>
        Public Function Abertos() As String()
            Dim arquivo As String = Path.Combine(_pasta, "abertos")
            Espera(Function() File.Exists(arquivo) AndAlso File.ReadAllText(arquivo).EndsWith(vbLf), 10)
            Return If(File.Exists(arquivo), File.ReadAllLines(arquivo), New String() {})
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Environment.SetEnvironmentVariable("PATH", _path)
            Directory.Delete(_pasta, True)
        End Sub
    End Class

End Module
