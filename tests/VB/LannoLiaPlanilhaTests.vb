Imports System.Data.SqlClient
Imports System.IO
Imports LannoLia
Imports OfficeOpenXml
Imports VBLibrary
Imports Xunit

''' <summary>
''' A spreadsheet report of LannoLia's modSUEXCEL (supXLSInicializaRelatorio, supXLSImprimeCelula,
''' supXLSFinalizaRelatorio) as a host without windows runs it (the program's supConfiguraTALMERIA): the report's
''' settings come from ParametrosRelatorio and the workbook is written through EPPlus. Against the SQL Server
''' replacement (stubs/SqlServer, started by CI with the program's database PCARCETIL; SQLSERVER_STUB_PORT gives its port).
''' </summary>
Public Class LannoLiaPlanilhaTests
    Implements IDisposable

    Private Const RELATORIO As Short = 9901

    Private ReadOnly _host As New HostSemJanelas With {.Pasta = Path.Combine(Path.GetTempPath(), "LannoLia" & Guid.NewGuid().ToString("N").Substring(0, 8))}

    ''' <summary>The program's own host with no windows: messages are kept, nothing is opened on screen.</summary>
    Private Class HostSemJanelas
        Inherits clsTALMERIAWin

        Public Pasta As String
        Public ReadOnly Mensagens As New List(Of String)

        Public Overrides Function supAmbienteDesktop() As Boolean
            Return False
        End Function

        Public Overrides Function supCaminhoAplicacao() As String
            Return Pasta
        End Function

        Public Overrides Sub supMsgBox(parMensagem As String, parEstilo As Integer, parTitulo As String)
            Mensagens.Add(parMensagem)
        End Sub

        Public Overrides Sub supSMsgBox(parMsg As String, parOpcoes As Integer)
            Mensagens.Add(parMsg)
        End Sub

        Public Overrides Function supTrataErro(parErr As Object) As Boolean
            Mensagens.Add(CStr(parErr.Description))
            Return False
        End Function

        Public Overrides Sub supMostraProgresso(parMsg As String, parTitulo As String)
        End Sub

        Public Overrides Sub supEscondeProgresso()
        End Sub

        Public Overrides Function supAbreArquivo(parForm As Object, parArquivo As String) As Integer
            Return 0
        End Function
    End Class

    Private Shared ReadOnly Property Server As String
        Get
            Return "127.0.0.1," & If(Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT"), "14330")
        End Get
    End Property

    Private Shared Sub Execute(sql As String)
        Using c As New SqlConnection("Server=" & Server & ";Database=PCARCETIL;User ID=sa;Password=x;Pooling=false")
            c.Open()
            Call New SqlCommand(sql, c).ExecuteNonQuery()
        End Using
    End Sub

    Public Sub New()
        Execute("DELETE FROM ParametrosRelatorio WHERE cdRelatorio = " & RELATORIO)
        Execute("INSERT INTO ParametrosRelatorio (cdRelatorio, nmRelatorio, dsNomeArquivo, inSaidaPadrao) VALUES (" & RELATORIO & ", 'Pessoas', 'pessoas.xls', 0)")
        Directory.CreateDirectory(_host.Pasta)

        Dim ws As DAOWorkspace = VB6Methods.DBEngine6.CreateWorkspace("", "", "", DAOEnums.WorkspaceTypeEnum.dbUseODBC)
        modSUSQL.glbDataBaseODBC = ws.OpenDatabase(Nothing, DAOEnums.DriverPromptEnum.dbDriverNoPrompt, False, "ODBC;DRIVER=SQL Server;SERVER=" & Server & ";UID=sa;PWD=x;DATABASE=PCARCETIL;")
        modTALMERIA.glbDatabase = modSUSQL.glbDataBaseODBC
        modSUSQL.glbPlataforma = Plataforma.SQLServer
        modTALMERIA.supConfiguraTALMERIA(_host)
        modTALMERIA.glbGenericas.CodigoIdentificadorSistema = "PCcetil"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        modSUSQL.glbDataBaseODBC.Close()
        SqlConnection.ClearAllPools()
        Execute("DELETE FROM ParametrosRelatorio WHERE cdRelatorio = " & RELATORIO)
        Directory.Delete(_host.Pasta, True)
    End Sub

    <Fact>
    Public Sub ReportIsWrittenThroughEPPlus()
        Assert.Equal(-1S, modSUEXCEL.supXLSInicializaRelatorio(RELATORIO, ""))
        modSUEXCEL.supXLSImprimeCelula("Nome", 1, 1)
        modSUEXCEL.supXLSImprimeCelula("Idade", 1, 2)
        ' A colour with no pattern (xlNone) must not stop the report.
        modSUEXCEL.supXLSPintaCelulas(1, 1, 1, 2, enuIndiceCores.CINZA_25, -4142)
        modSUEXCEL.supXLSImprimeCelula("Ana Souza", 2, 1)
        modSUEXCEL.supXLSImprimeCelula(44, 2, 2)
        modSUEXCEL.supXLSImprimeCelula("Bruno Lima", 3, 1)
        modSUEXCEL.supXLSImprimeCelula(37, 3, 2)
        modSUEXCEL.supXLSFinalizaRelatorio()

        Assert.Empty(_host.Mensagens)
        ' Without windows the workbook goes to the reports folder of the application, as .xlsx.
        Dim arquivo As String = Path.Combine(_host.Pasta, "Relatorios_Gerados", "pessoas.xlsx")
        Assert.Equal(arquivo, modSUEXCEL.glbNomeDoArquivo)
        Using pacote As New ExcelPackage(New FileInfo(arquivo))
            Dim planilha As ExcelWorksheet = pacote.Workbook.Worksheets(1)
            Assert.Equal("pessoas", planilha.Name)
            Assert.Equal({"Nome", "Idade", "Ana Souza", "44", "Bruno Lima", "37"},
                         {planilha.Cells(1, 1).Text, planilha.Cells(1, 2).Text, planilha.Cells(2, 1).Text, planilha.Cells(2, 2).Text,
                          planilha.Cells(3, 1).Text, planilha.Cells(3, 2).Text})
            Assert.Equal(44.0, Convert.ToDouble(planilha.Cells(2, 2).Value))
        End Using
    End Sub

End Class
