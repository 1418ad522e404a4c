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
''' own warning. Rows made here use codes 910-919 (the fields take three digits) or 9100-9199; the parameters screen
''' (frmCustomizacao) saves ParametroSistema, whose tables are put back as they were.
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
        ' The code fields take one character here (see the report), so the municipality has a one-digit code.
        Dim municipio As Boolean = Sql("SELECT cdMunicipio FROM Municipio WHERE cdMunicipio = 9") Is Nothing
        If municipio Then Sql("INSERT INTO Municipio (cdMunicipio, nmMunicipio, sgUf) VALUES (9, @p0, @p1)", "Municipio de teste", "MG")
        Try
            Abre("mnuArqParCustomizacao", "frmCustomizacao")
            Digita(tela.mskcdProxProcesso, "7")
            Digita(tela.mskcdMunPadrao, "")
            Dim proximo As Object = Sql("SELECT MAX(cdProximoProcesso) FROM ParametroSistema")
            Botao("Grava")
            ' An empty default municipality is refused: the focus goes back to it and nothing is written.
            Assert.Same(tela.mskcdMunPadrao, tela.ActiveControl)
            Assert.Equal(proximo, Sql("SELECT MAX(cdProximoProcesso) FROM ParametroSistema"))

            Digita(tela.mskcdMunPadrao, "9")
            Botao("Grava")
            Assert.Equal(1, CInt(Sql("SELECT COUNT(*) FROM ParametroSistema")))
            Assert.Equal(7, CInt(Sql("SELECT cdProximoProcesso FROM ParametroSistema")))
            Assert.Equal(9, CInt(Sql("SELECT cdMunicipioPadrao FROM ParametroSistema")))
        Finally
            For Each guardada In guardadas
                Repoe(guardada.Key, guardada.Value)
            Next
            If municipio Then Sql("DELETE FROM Municipio WHERE cdMunicipio = 9")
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
