' Builds PrilaLio's controls on one form, Tela, whose event handlers each append a line to Log,
' then drives the controls and asserts on that list and on the controls' text. Input arrives in
' three ways: PerformClick on the bar's SUFocusButton children, keys and mouse clicks sent through
' the X server by xdotool, and properties set directly on the grid. XDoTool keeps pumping the
' message loop while xdotool runs and a little after, so the form handles the input before an
' assertion reads it. Each test makes its own Tela and disposes it in Finally, and the grid test
' also creates and drops a database of its own.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports PrilaLio
Imports VBLibrary
Imports Xunit

''' <summary>
''' PrilaLio's controls on a real form under Xvfb, set up as the program's designer files do (BeginInit/EndInit,
''' buttons added to the bar, a grid layout of bound columns): the button bar's events, BravoVex taking typed keys
''' through its mask, SUGrid showing a DAO recordset of the SQL Server replacement (stubs/SqlServer, port in
''' SQLSERVER_STUB_PORT) and unbound rows from its Fetch event.
''' </summary>
Public Class PrilaLioControlsTests

    Private Class Tela
        Inherits SUForm

        Public WithEvents sbbButtonBar As SUButtonBar
        Public WithEvents mskDtNascimento As BravoVex
        Public WithEvents mskcdPessoa As BravoVex
        Public WithEvents mskNrDDD As BravoVex
        Public WithEvents mskMesAno As BravoVex
        Public WithEvents mskDtCurta As BravoVex
        Public WithEvents trgPessoas As SUGrid
        Public WithEvents xpbMenu As SoldeMex
        ''' <summary>
        ''' Handlers append in the order events arrive, and the tests compare the whole list, so an
        ''' extra, missing or repeated event fails the assertion.
        ''' </summary>
        Public ReadOnly Log As New List(Of String)

        Public Sub New()
            sbbButtonBar = New SUButtonBar()
            mskDtNascimento = New BravoVex()
            mskcdPessoa = New BravoVex()
            mskNrDDD = New BravoVex()
            mskMesAno = New BravoVex()
            mskDtCurta = New BravoVex()
            trgPessoas = New SUGrid()
            xpbMenu = New SoldeMex()
            Dim layout As New SUGridLayout()
            ' The array is typed Object and For Each casts each element to ISupportInitialize, so
            ' a control listed here that did not implement it would throw InvalidCastException.
            ' Every property below is set between these BeginInit calls and the matching EndInit
            ' calls.
            For Each c As ISupportInitialize In New Object() {sbbButtonBar, mskDtNascimento, mskcdPessoa, mskNrDDD, mskMesAno, mskDtCurta, trgPessoas}
                c.BeginInit()
            Next
            SuspendLayout()
            Text = "PrilaLioTeste"
            ClientSize = New System.Drawing.Size(520, 300)
            ' Grava and Limpa have events of their own on the bar. Exporta has none, which is why
            ' the first test expects it through OutrosEventos with the button's text.
            sbbButtonBar.Buttons.Add(New SUButtonBarButton With {.AccessKey = "G", .Text = "Grava"})
            sbbButtonBar.Buttons.Add(New SUButtonBarButton With {.AccessKey = "L", .CausesValidation = False, .Text = "Limpa"})
            sbbButtonBar.Buttons.Add(New SUButtonBarButton With {.AccessKey = "E", .Text = "Exporta"})
            sbbButtonBar.ClosingMessage = False
            sbbButtonBar.Dock = DockStyle.Top
            sbbButtonBar.Name = "sbbButtonBar"
            mskDtNascimento.Caption = "Nascimento"
            mskDtNascimento.DataType = BravoVexDataType.Date
            ' With this mask, typing the eight digits 10031980 fills the placeholders and steps
            ' over the slashes, so the text reads 10/03/1980.
            mskDtNascimento.Mask = "DD/MM/YYYY"
            mskDtNascimento.Required = True
            mskDtNascimento.Location = New System.Drawing.Point(10, 50)
            mskDtNascimento.Name = "mskDtNascimento"
            mskDtNascimento.Size = New System.Drawing.Size(200, 20)
            mskcdPessoa.Caption = "Código"
            mskcdPessoa.DataType = BravoVexDataType.Numeric
            mskcdPessoa.HelpButton = True
            ' A numeric mask of six digit places: the test types 12a3 and expects 123, with the
            ' letter dropped.
            mskcdPessoa.Mask = "######"
            mskcdPessoa.Location = New System.Drawing.Point(10, 80)
            mskcdPessoa.Name = "mskcdPessoa"
            mskcdPessoa.Size = New System.Drawing.Size(200, 20)
            mskNrDDD.Caption = "DDD"
            ' Two characters between literal parentheses. After typing 12, Left puts the caret
            ' where the test expects a further key to be refused.
            mskNrDDD.Mask = "(&&)"
            mskNrDDD.Location = New System.Drawing.Point(220, 80)
            mskNrDDD.Name = "mskNrDDD"
            mskNrDDD.Size = New System.Drawing.Size(60, 20)
            mskMesAno.Caption = "Mês"
            mskMesAno.DataType = BravoVexDataType.Date
            mskMesAno.Mask = "MM/YY"
            mskMesAno.Location = New System.Drawing.Point(220, 50)
            mskMesAno.Name = "mskMesAno"
            mskMesAno.Size = New System.Drawing.Size(100, 20)
            mskDtCurta.Caption = "Data"
            mskDtCurta.DataType = BravoVexDataType.Date
            mskDtCurta.Mask = "DD/MM/YY"
            mskDtCurta.Location = New System.Drawing.Point(320, 50)
            mskDtCurta.Name = "mskDtCurta"
            mskDtCurta.Size = New System.Drawing.Size(100, 20)
            ' The Field names match the columns of the SELECT in the grid test, and ColumnText(1)
            ' and ColumnText(2) read these columns in the order they are added.
            layout.Columns.Add(New SUGridColumn With {.ColumnType = SUGridColumnType.Bound, .DataType = SUGridColumnDataType.Numeric, .Field = "cdPessoa", .Header = "Código", .Mask = "###0", .Width = 8})
            layout.Columns.Add(New SUGridColumn With {.ColumnType = SUGridColumnType.Bound, .DataType = SUGridColumnDataType.Alphanumeric, .Field = "naPessoa", .Header = "Nome", .Width = 30})
            trgPessoas.Layouts.Add(layout)
            trgPessoas.HeaderVisible = True
            trgPessoas.Location = New System.Drawing.Point(10, 110)
            trgPessoas.Name = "trgPessoas"
            trgPessoas.Size = New System.Drawing.Size(400, 150)
            xpbMenu.Location = New System.Drawing.Point(420, 50)
            xpbMenu.Name = "xpbMenu"
            xpbMenu.Size = New System.Drawing.Size(95, 120)
            Controls.Add(xpbMenu)
            Controls.Add(trgPessoas)
            Controls.Add(mskDtCurta)
            Controls.Add(mskMesAno)
            Controls.Add(mskNrDDD)
            Controls.Add(mskcdPessoa)
            Controls.Add(mskDtNascimento)
            Controls.Add(sbbButtonBar)
            For Each c As ISupportInitialize In New Object() {sbbButtonBar, mskDtNascimento, mskcdPessoa, mskNrDDD, mskMesAno, mskDtCurta, trgPessoas}
                c.EndInit()
            Next
            ResumeLayout(False)
        End Sub

        Private Sub sbbButtonBar_Grava() Handles sbbButtonBar.Grava
            Log.Add("Grava")
        End Sub

        Private Sub sbbButtonBar_Limpa() Handles sbbButtonBar.Limpa
            Log.Add("Limpa")
        End Sub

        ''' <summary>
        ''' Gets the text of a clicked button that has no event of its own, for example "Exporta".
        ''' </summary>
        Private Sub sbbButtonBar_OutrosEventos(texto As String) Handles sbbButtonBar.OutrosEventos
            Log.Add("OutrosEventos " & texto)
        End Sub

        Private Sub mskcdPessoa_ButtonClick() Handles mskcdPessoa.ButtonClick
            Log.Add("ButtonClick")
        End Sub

        Private Sub mskDtNascimento_Click() Handles mskDtNascimento.Click
            Log.Add("Click")
        End Sub

        ''' <summary>
        ''' Key is the key the item was added with, so a click on the Processos link logs "ItemClick
        ''' pro".
        ''' </summary>
        Private Sub xpbMenu_ItemClick(ByRef itm As SoldeMexItem) Handles xpbMenu.ItemClick
            Log.Add("ItemClick " & itm.Key)
        End Sub

        ''' <summary>
        ''' Fills each unbound cell from its position, so row 2, column 1 shows "L2C1", as the grid
        ''' test checks.
        ''' </summary>
        Private Sub trgPessoas_Fetch(ByRef Row As Integer, ByRef Col As Short, ByRef Value As String) Handles trgPessoas.Fetch
            Value = "L" & Row & "C" & Col
        End Sub
    End Class

    ''' <summary>Runs xdotool: keys go through the X server as a user's do.</summary>
    Private Shared Sub XDoTool(arguments As String)
        ' Polls HasExited while pumping messages instead of blocking in WaitForExit, so the form
        ' keeps handling the input that xdotool sends while it runs.
        Using p = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False})
            While Not p.HasExited
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
        End Using
        ' Five more rounds of about 10 ms each let the events queued by the last keys or clicks
        ' reach the controls before the caller asserts.
        For i = 1 To 5
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    ''' <summary>Shows the form and gives it the X input focus (there is no window manager under Xvfb).</summary>
    Private Shared Sub ShowFocused(f As Tela)
        f.Show()
        Application.DoEvents()
        ' The window is searched by its title, which is passed unquoted, so a title containing
        ' spaces would be split into separate xdotool arguments.
        XDoTool("search --maxdepth 1 --name " & f.Text & " windowfocus --sync")
    End Sub

    ''' <summary>The button of the bar with that text, clicked as the mouse does.</summary>
    Private Shared Sub Click(bar As SUButtonBar, text As String)
        ' Single throws unless exactly one SUFocusButton carries that AccessibleName.
        bar.Controls.OfType(Of SUFocusButton)().Single(Function(b) b.AccessibleName = text).PerformClick()
        Application.DoEvents()
    End Sub

    <Fact>
    Public Sub ButtonBarRaisesTheEventNamedByTheButtonElseOutrosEventos()
        Dim f As New Tela()
        Try
            f.Show()
            Application.DoEvents()
            Click(f.sbbButtonBar, "Grava")
            Click(f.sbbButtonBar, "Exporta")
            Click(f.sbbButtonBar, "Limpa")
            Assert.Equal({"Grava", "OutrosEventos Exporta", "Limpa"}, f.Log)

            ' A disabled button is taken off the bar.
            f.sbbButtonBar.ButtonEnabled("Grava") = False
            ' The assertion checks Visible, not Enabled.
            Assert.False(f.sbbButtonBar.Controls.OfType(Of SUFocusButton)().Single(Function(b) b.AccessibleName = "Grava").Visible)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub BravoVexTakesTypedKeysThroughItsMaskAndItsButtonRaisesButtonClick()
        Dim f As New Tela()
        Dim falhas As New List(Of Exception)
        ' Exceptions thrown in event handlers on the UI thread go to Application.ThreadException
        ' rather than to the test, so they are collected here and checked at the end. The handler
        ' is removed in Finally because the event is shared by all forms.
        Dim anota As Threading.ThreadExceptionEventHandler = Sub(o, e) falhas.Add(e.Exception)
        AddHandler Application.ThreadException, anota
        Try
            ShowFocused(f)
            f.mskDtNascimento.Focus()
            Application.DoEvents()
            XDoTool("type --delay 20 10031980")
            Assert.Equal("10/03/1980", f.mskDtNascimento.Text)
            ' Backspace over "/1" removes the digit after the slash, as Delete does.
            XDoTool("key Home Right Right Right Right Right shift+Right shift+Right BackSpace")
            Assert.Equal("10/03/9800", f.mskDtNascimento.Text)

            ' A numeric field refuses letters; F2 in a field with a help button raises ButtonClick.
            f.mskcdPessoa.Focus()
            Application.DoEvents()
            XDoTool("type --delay 20 12a3")
            Assert.Equal("123", f.mskcdPessoa.Text)
            XDoTool("key F2")
            Assert.Equal({"ButtonClick"}, f.Log)

            ' A key typed on the mask's closing literal is refused, with no exception out of KeyPress.
            f.mskNrDDD.Focus()
            Application.DoEvents()
            XDoTool("type --delay 20 12")
            XDoTool("key Left")
            XDoTool("type 3")
            Assert.Equal("12", f.mskNrDDD.Text)

            ' A month (or day and month) left as zeros becomes today's when the two-digit year is the current year.
            f.mskMesAno.Focus()
            Application.DoEvents()
            ' The input is month 00 of the current two-digit year. The expected text is built from
            ' Today as well, so the assertion does not name a fixed date.
            XDoTool("type --delay 20 00" & Format(Today, "yy"))
            Assert.Equal(Format(Today, "MM/yy"), f.mskMesAno.FormattedText)
            f.mskDtCurta.Focus()
            Application.DoEvents()
            XDoTool("type --delay 20 0000" & Format(Today, "yy"))
            Assert.Equal(Format(Today, "dd/MM/yy"), f.mskDtCurta.FormattedText)
            ' Checked after every step, so an exception from any key above fails the test.
            Assert.Empty(falhas)
        Finally
            RemoveHandler Application.ThreadException, anota
            f.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A click into the field raises the form's Click once and returns. It runs after Task.Yield, off the runner's own
    ''' thread: there a Click that raises itself ends the test host (stack overflow) instead of hanging the run.
    ''' </summary>
    <Fact>
    Public Async Function MouseClickIntoBravoVexRaisesItsClickOnce() As Task
        Await Task.Yield()
        Dim f As New Tela()
        Try
            ShowFocused(f)
            ' The click goes to the inner text box named txtNormal. False searches only the direct
            ' children of the BravoVex.
            Dim campo As Control = f.mskDtNascimento.Controls.Find("txtNormal", False).Single()
            ' xdotool needs screen coordinates, so the centre of the box is converted from client
            ' coordinates with PointToScreen.
            Dim p As System.Drawing.Point = campo.PointToScreen(New System.Drawing.Point(campo.Width \ 2, campo.Height \ 2))
            XDoTool("mousemove " & p.X & " " & p.Y & " click 1")
            Assert.Equal({"Click"}, f.Log)
            Assert.True(f.mskDtNascimento.ContainsFocus)
        Finally
            f.Dispose()
        End Try
    End Function

    <Fact>
    Public Sub ExplorerBarRaisesItemClickForTheClickedLink()
        Dim f As New Tela()
        Try
            ' The first argument is left out. The link found below has a name that contains the
            ' bar key "cad" and the item key "pro", and the search is recursive because the link
            ' sits inside the bar's child controls.
            Dim bar As SoldeMexBar = f.xpbMenu.Bars.Add(, "cad", "Cadastros")
            bar.Items.Add(, "pes", "Pessoas")
            bar.Items.Add(, "pro", "Processos")
            ShowFocused(f)
            Dim link As Control = f.xpbMenu.Controls.Find("lblebicad_pro", True).Single()
            Dim p As System.Drawing.Point = link.PointToScreen(New System.Drawing.Point(link.Width \ 2, link.Height \ 2))
            XDoTool("mousemove " & p.X & " " & p.Y & " click 1")
            Assert.Equal({"ItemClick pro"}, f.Log)
        Finally
            f.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub GridShowsTheRowsOfARecordsetAndUnboundRowsFromFetch()
        ' Falls back to port 14330 when SQLSERVER_STUB_PORT is unset.
        Dim server = "127.0.0.1," & If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        ' "P" plus 12 hex digits of a new GUID gives a name that starts with a letter, so it is a
        ' valid unquoted identifier, and it is new on each run.
        Dim database = "P" & Guid.NewGuid().ToString("N").Substring(0, 12)
        Dim execute = Sub(name As String, sql As String)
                          ' Pooling=false closes each connection for good at the end of Using, so
                          ' no idle connection is left on the database that is dropped at the end.
                          Using c As New SqlConnection("Server=" & server & ";Database=" & name & ";User ID=sa;Password=x;Pooling=false")
                              c.Open()
                              Call New SqlCommand(sql, c).ExecuteNonQuery()
                          End Using
                      End Sub
        execute("master", "CREATE DATABASE " & database)
        execute(database, "CREATE TABLE Pessoa (cdPessoa INT NOT NULL PRIMARY KEY, naPessoa VARCHAR(60) NOT NULL)")
        execute(database, "INSERT INTO Pessoa (cdPessoa, naPessoa) VALUES (1, 'Ana Souza'), (2, 'Bruno Lima'), (3, 'Carla Souza')")
        Dim f As New Tela()
        Dim db As DAODatabase = Nothing
        Try
            f.Show()
            Application.DoEvents()
            Dim ws As DAOWorkspace = VB6Methods.DBEngine6.CreateWorkspace("", "", "", DAOEnums.WorkspaceTypeEnum.dbUseODBC)
            db = ws.OpenDatabase(Nothing, DAOEnums.DriverPromptEnum.dbDriverNoPrompt, False, "ODBC;DRIVER=SQL Server;SERVER=" & server & ";UID=sa;PWD=x;DATABASE=" & database & ";")

            ' As LannoLia's consultation screen: the data mode, then the recordset.
            f.trgPessoas.DataMode = SUGridDataMode.Linked
            f.trgPessoas.Recordset = db.OpenRecordset("SELECT cdPessoa, naPessoa FROM Pessoa ORDER BY cdPessoa", DAOEnums.RecordsetTypeEnum.dbOpenDynaset)
            Application.DoEvents()
            ' Three rows were inserted, so Rows reports 3 once the recordset is attached.
            Assert.Equal(3, f.trgPessoas.Rows)
            Dim shown As New List(Of String)
            For r = 1 To f.trgPessoas.Rows
                ' ReferenceRow counts from 1 and selects the row that ColumnText reads.
                f.trgPessoas.ReferenceRow = r
                shown.Add(f.trgPessoas.ColumnText(1) & " " & f.trgPessoas.ColumnText(2))
            Next
            Assert.Equal({"1 Ana Souza", "2 Bruno Lima", "3 Carla Souza"}, shown)

            ' Unbound: the rows are counted by the program and each cell comes from Fetch.
            f.trgPessoas.Recordset = Nothing
            f.trgPessoas.DataMode = SUGridDataMode.None
            ' With two rows and no recordset, asking for row 2, column 1 raises Fetch, which
            ' returns "L2C1".
            f.trgPessoas.Rows = 2
            f.trgPessoas.ReferenceRow = 2
            Assert.Equal("L2C1", f.trgPessoas.ColumnText(1))
        Finally
            f.Dispose()
            If db IsNot Nothing Then db.Close()
            ' The form and the DAO database are closed, and the pools cleared, before DROP
            ' DATABASE, which fails while any connection still uses the database.
            SqlConnection.ClearAllPools()
            execute("master", "DROP DATABASE " & database)
        End Try
    End Sub

    <Fact>
    Public Sub GridLayoutSetToNoColumnsKeepsItsLastColumn()
        Dim layout As New SUGridLayout()
        layout.ColumnCount = 3
        ' If setting the count to zero never returns, Wait gives False after 5 s and the assertion
        ' fails instead of hanging the run. The next line checks that one column remains.
        Assert.True(Task.Run(Sub() layout.ColumnCount = 0).Wait(5000))
        Assert.Equal(1, layout.ColumnCount)
    End Sub

End Class
