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
