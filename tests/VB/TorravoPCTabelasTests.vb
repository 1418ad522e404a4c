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
''' own warning. Rows made here use codes 910-919 (the fields take three digits) or 9100-9199.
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
                    excecoes.Add(If(xml Is Nothing, janela.Text, CStr(CallByName(xml, "xml", CallType.Get))))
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
            Console.WriteLine("KEY " & Hex(m.Msg) & " " & String.Join(",", Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).Select(Function(f) f.Name & f.Visible)))
            If Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Modal) Then Return False
            Dim controle As Control = Control.FromHandle(m.HWnd)
            Return controle IsNot Nothing AndAlso controle.PreProcessControlMessage(m) = PreProcessControlState.MessageProcessed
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
        Console.WriteLine("DIGITA " & DirectCast(campo, Control).Name & "=" & texto & " -> " & CStr(campo.Text) & " ac=" & CStr(tela.ActiveControl?.Name))
    End Sub

    Private Sub Botao(nome As String)
        Console.WriteLine("BOTAO " & nome & " ac=" & CStr(tela.ActiveControl?.Name) & " msgs=" & String.Join(" | ", TorravoPCSessao.Mensagens))
        tela.sbbButtonBar.Buttons(nome).Execute()
        Pausa(300)
        Console.WriteLine("  after " & nome & " ac=" & CStr(tela.ActiveControl?.Name) & " msgs=" & String.Join(" | ", TorravoPCSessao.Mensagens))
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
                Console.WriteLine("GRID rows=" & CStr(grade.Rows) & " row=" & CStr(grade.RowIndex) & " cols=" & CStr(grade.Columns) & " c1=" & CStr(grade.ColumnText(CShort(1))) & " rs=" & CStr(consulta.GetType().GetField("snfRegistros", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(consulta)?.Fields(0).Value))
                Try
                consulta.cmdBtnOk.PerformClick()
                Console.WriteLine("ITEM=" & CStr(modTALMERIA.glbItemSelect))
                Catch ex As Exception
                Console.WriteLine("EXC " & ex.ToString())
                End Try
            End Sub
        relogio.Start()
        Dim botao As Control = DirectCast(campo, Control).Controls.Cast(Of Control)().First(Function(c) TypeOf c Is PrilaLio.SUFocuslessButton)
        DirectCast(campo, Control).Select()
        botao.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(botao, {EventArgs.Empty})
        Assert.True(TorravoPCSessao.Espera(Function() Not relogio.Enabled, 10), "the look-up did not open")
        relogio.Dispose()
        Console.WriteLine("CONSULTA closed: activeform=" & CStr(Form.ActiveForm?.Name) & " text=" & CStr(campo.Text) & " ac=" & CStr(tela.ActiveControl?.Name))
        Pausa(300)
        Console.WriteLine("CONSULTA after: activeform=" & CStr(Form.ActiveForm?.Name) & " text=" & CStr(campo.Text) & " ac=" & CStr(tela.ActiveControl?.Name))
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

End Class
