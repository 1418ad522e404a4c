Imports System.Data.SqlClient
Imports VBLibrary
Imports Xunit

''' <summary>
''' VBLibrary's DAO layer as the program uses it (LannoLia's modSUSQL): a workspace of DBEngine6, a database opened
''' over an ODBC connect string, recordsets read, edited and added to, transactions of the workspace; against the
''' SQL Server replacement (stubs/SqlServer, started by CI; SQLSERVER_STUB_PORT gives its port).
''' </summary>
Public Class VBLibraryDAOTests
    Implements IDisposable

    Private Shared ReadOnly Property Server As String
        Get
            Return "127.0.0.1," & If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        End Get
    End Property

    Private ReadOnly _database As String = "V" & Guid.NewGuid().ToString("N").Substring(0, 12)

    Public Sub New()
        Execute("master", "CREATE DATABASE " & _database)
        Execute(_database, "CREATE TABLE Pessoa (cdPessoa INT NOT NULL PRIMARY KEY, naPessoa VARCHAR(60) NOT NULL, dtNascimento DATETIME NULL)")
        Execute(_database, "INSERT INTO Pessoa (cdPessoa, naPessoa, dtNascimento) VALUES (1, 'Ana Souza', '1980-03-10'), (2, 'Bruno Lima', NULL), (3, 'Carla Souza', '1975-12-01')")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The DAO layer's connections go back to SqlClient's pool; they must go before the database.
        SqlConnection.ClearAllPools()
        Execute("master", "DROP DATABASE " & _database)
    End Sub

    Private Shared Function Open(database As String) As SqlConnection
        Dim c As New SqlConnection("Server=" & Server & ";Database=" & database & ";User ID=sa;Password=x;Pooling=false")
        c.Open()
        Return c
    End Function

    Private Shared Sub Execute(database As String, sql As String)
        Using c = Open(database)
            Call New SqlCommand(sql, c).ExecuteNonQuery()
        End Using
    End Sub

    Private Function Scalar(sql As String) As Object
        Using c = Open(_database)
            Return New SqlCommand(sql, c).ExecuteScalar()
        End Using
    End Function

    ''' <summary>As modSUSQL opens the program's database.</summary>
    Private Function OpenDatabase(ws As DAOWorkspace) As DAODatabase
        Return ws.OpenDatabase(Nothing, DAOEnums.DriverPromptEnum.dbDriverNoPrompt, False, "ODBC;DRIVER=SQL Server;SERVER=" & Server & ";UID=sa;PWD=x;DATABASE=" & _database & ";")
    End Function

    <Fact>
    Public Sub RecordsetsReadEditAndAddRecordsAndTransactionsCommitOrRollBack()
        Dim ws As DAOWorkspace = VB6Methods.DBEngine6.CreateWorkspace("", "", "", DAOEnums.WorkspaceTypeEnum.dbUseODBC)
        Dim db As DAODatabase = OpenDatabase(ws)
        Try
            ' The connect string is kept in ODBC form, without what SqlClient does not use.
            Assert.Equal("ODBC;SERVER=" & Server & ";UID=sa;PWD=x;DATABASE=" & _database, db.Connect)

            Dim rs As DAORecordset = db.OpenRecordset("SELECT cdPessoa, naPessoa, dtNascimento FROM Pessoa ORDER BY cdPessoa", DAOEnums.RecordsetTypeEnum.dbOpenDynaset)
            Assert.False(rs.EOF)
            Assert.Equal(3, rs.RecordCount)
            Assert.Equal(1, CInt(rs!cdPessoa.Value))
            Assert.Equal("Ana Souza", rs("naPessoa").Value)
            ' Size: a text's declared length; a date's 8, as in DAO.
            Assert.Equal(60, rs!naPessoa.Size)
            Assert.Equal(8, rs!dtNascimento.Size)
            rs.MoveNext()
            ' A null field reads as DAONull: never equal to anything, "" as a text.
            Assert.IsType(Of DAONull)(rs!dtNascimento.Value)
            Assert.Equal("", VB6Support.FixNullString6(rs!dtNascimento.Value))
            rs.MoveNext()
            rs.MoveNext()
            Assert.True(rs.EOF)

            ' Edit and Update write the record; AddNew and Update insert one.
            rs.MoveFirst()
            rs.Edit()
            rs!naPessoa.Value = "Ana Souza Lima"
            rs.Update()
            rs.AddNew()
            rs!cdPessoa.Value = 4
            rs!naPessoa.Value = "Davi Rocha"
            rs.Update()
            rs.Close()
            Assert.Equal("Ana Souza Lima", Scalar("SELECT naPessoa FROM Pessoa WHERE cdPessoa = 1"))
            Assert.Equal("Davi Rocha", Scalar("SELECT naPessoa FROM Pessoa WHERE cdPessoa = 4"))

            ' The workspace's transaction: rolled back, the change goes; committed, it stays.
            ws.BeginTrans()
            db.Execute("UPDATE Pessoa SET naPessoa = 'Ninguém' WHERE cdPessoa = 2")
            ws.Rollback()
            Assert.Equal("Bruno Lima", Scalar("SELECT naPessoa FROM Pessoa WHERE cdPessoa = 2"))
            ws.BeginTrans()
            db.Execute("DELETE FROM Pessoa WHERE cdPessoa = 3")
            ws.CommitTrans()
            Assert.Equal(3, CInt(Scalar("SELECT COUNT(*) FROM Pessoa")))
        Finally
            db.Close()
            ws.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ADynasetWithoutItsTablesKeyIsUpdatedByTheKey()
        Execute(_database, "CREATE TABLE Certidao (ID INT IDENTITY(1,1) NOT NULL PRIMARY KEY, ARQUIVO_PDF VARBINARY(MAX) NULL)")
        Execute(_database, "INSERT INTO Certidao (ARQUIVO_PDF) VALUES (NULL), (NULL)")
        Dim db As DAODatabase = VB6Methods.DBEngine6.OpenDatabase("", False, False, "ODBC;SERVER=" & Server & ";UID=sa;PWD=x;DATABASE=" & _database)
        Try
            ' As CertidaoDividaAtivaServico keeps a PDF: the SELECT names only the file, the record is found by ID.
            Dim rs As DAORecordset = db.OpenRecordset("SELECT ARQUIVO_PDF FROM Certidao WHERE ID = 2", DAOEnums.RecordsetTypeEnum.dbOpenDynaset)
            Assert.Equal(1, rs.Fields.Count)
            rs.Edit()
            rs!ARQUIVO_PDF.Value = New Byte() {37, 80, 68, 70}
            rs.Update(dbUpdateRegular, False)
            rs.Close()
            Assert.Equal(New Byte() {37, 80, 68, 70}, Scalar("SELECT ARQUIVO_PDF FROM Certidao WHERE ID = 2"))
            Assert.Equal(DBNull.Value, Scalar("SELECT ARQUIVO_PDF FROM Certidao WHERE ID = 1"))

            rs = db.OpenRecordset("SELECT ARQUIVO_PDF FROM Certidao WHERE ID = 3", DAOEnums.RecordsetTypeEnum.dbOpenDynaset)
            Assert.True(rs.EOF)
            rs.AddNew()
            rs!ARQUIVO_PDF.Value = New Byte() {1}
            rs.Update(DAOUpdate.dbUpdateRegular, False)
            rs.Close()
            Assert.Equal(New Byte() {1}, Scalar("SELECT ARQUIVO_PDF FROM Certidao WHERE ID = 3"))
        Finally
            db.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AFailedCallLeavesTheServersErrorInDBEngineErrors()
        Dim db As DAODatabase = VB6Methods.DBEngine6.OpenDatabase("", False, False, "ODBC;SERVER=" & Server & ";UID=sa;PWD=x;DATABASE=" & _database)
        Try
            ' As modSUSQL reads it: the server's error first (2627 becomes its 3022), DAO's 3146 last.
            Assert.ThrowsAny(Of Exception)(Sub() db.Execute("INSERT INTO Pessoa (cdPessoa, naPessoa) VALUES (1, 'Outra')"))
            Assert.Equal(2, VB6Methods.DBEngine6.Errors.Count)
            Assert.Equal(2627, VB6Methods.DBEngine6.Errors(0).Number)
            Assert.Equal(3146, VB6Methods.DBEngine6.Errors(1).Number)
            ' The next failure replaces them.
            Assert.ThrowsAny(Of Exception)(Sub() db.OpenRecordset("SELECT x FROM NaoExiste", DAOEnums.RecordsetTypeEnum.dbOpenSnapshot))
            Assert.Equal(2, VB6Methods.DBEngine6.Errors.Count)
            Assert.Equal(208, VB6Methods.DBEngine6.Errors(0).Number)
            Assert.Contains("NaoExiste", VB6Methods.DBEngine6.Errors(0).Description)
        Finally
            db.Close()
        End Try
    End Sub

    <Fact>
    Public Sub FindFirstSortAndDeleteWorkOnTheRecordsRead()
        Dim db As DAODatabase = VB6Methods.DBEngine6.OpenDatabase("", False, False, "ODBC;SERVER=" & Server & ";UID=sa;PWD=x;DATABASE=" & _database)
        Try
            Dim rs As DAORecordset = db.OpenRecordset("SELECT cdPessoa, naPessoa FROM Pessoa ORDER BY cdPessoa", DAOEnums.RecordsetTypeEnum.dbOpenDynaset)
            ' FindFirst takes Jet's criteria: a text in double quotes, * as wildcard, any case.
            rs.FindFirst("naPessoa LIKE ""*souza*""")
            Assert.False(rs.NoMatch)
            Assert.Equal(0, rs.AbsolutePosition)
            rs.FindNext("naPessoa LIKE ""*SOUZA*""")
            Assert.Equal(3, CInt(rs!cdPessoa.Value))
            Assert.Equal(2, rs.AbsolutePosition)
            rs.FindNext("naPessoa LIKE ""*souza*""")
            Assert.True(rs.NoMatch)
            Assert.Equal(3, CInt(rs!cdPessoa.Value))

            ' Sort and OpenRecordset give the records in a new order, as the grid's header click asks.
            rs.Sort = "naPessoa DESC"
            Dim sorted As DAORecordset = rs.OpenRecordset()
            Assert.Equal("Carla Souza", sorted!naPessoa.Value)

            ' Delete takes the current record out of the database at once.
            sorted.Delete()
            sorted.MoveNext()
            Assert.Equal("Bruno Lima", sorted!naPessoa.Value)
            Assert.Equal(2, CInt(Scalar("SELECT COUNT(*) FROM Pessoa")))
        Finally
            db.Close()
        End Try
    End Sub

End Class
