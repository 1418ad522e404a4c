Imports System.Windows.Forms
Imports LannoLia
Imports Xunit

''' <summary>
''' The Relatórios of 019's main window behind the licence check (TorravoPCSessao), on rows the test saves (codes
''' 9300-9399, TorravoPCApoioConsultas): each report, with filters that take the test's rows, writes its spreadsheet
''' through LannoLia's supXLS* (EPPlus: the host without a desktop, as on this machine), and the rows are read back.
''' </summary>
Public Class TorravoPCRelatoriosTests
    Implements IDisposable

    Private ReadOnly _host As HostDosTestes

    Public Sub New()
        TorravoPCApoioConsultas.Prepara()
        _host = AbreSessao()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        TorravoPCSessao.Fecha()
        TorravoPCApoioConsultas.Limpa()
    End Sub

    ''' <summary>Prints the report of the screen (its button bar's Imprime) and returns the rows of its spreadsheet.</summary>
    Private Function Imprime(tela As Object) As List(Of String())
        Dim antes As Integer = _host.Mensagens.Count
        modSUEXCEL.glbNomeDoArquivo = ""
        _host.Desktop = False
        Try
            tela.sbbButtonBar.Buttons("Imprime").Execute()
            TorravoPCSessao.Espera(Function() False, 0)
        Finally
            _host.Desktop = True
        End Try
        Assert.True(Msgs(antes) = "", Msgs(antes))
        Assert.True(IO.File.Exists(modSUEXCEL.glbNomeDoArquivo), "no spreadsheet: " & modSUEXCEL.glbNomeDoArquivo)
        Return Planilha(modSUEXCEL.glbNomeDoArquivo)
    End Function

    ''' <summary>The row of the spreadsheet that holds the text in one of its cells.</summary>
    Private Shared Function Linha(linhas As List(Of String()), texto As String) As String()
        Dim achada = linhas.FirstOrDefault(Function(l) l.Any(Function(t) t.Trim() = texto))
        Assert.True(achada IsNot Nothing, texto & " not in: " & String.Join(" / ", linhas.Select(Function(l) String.Join(";", l))))
        Return achada
    End Function

    <Fact>
    Public Sub RelacaoDeProcessos()
        Dim tela As Object = AbreTela("mnuRelProcessos", "frmRelacaoProcessos")
        tela.optIntervaloDtProc(1).Value = True
        tela.mskCdProcInicial.Text = "9301"
        tela.mskCdProcFinal.Text = "9302"
        Dim linhas = Imprime(tela)
        ' By default the principal defendant of each processo is listed, under its area, kind of action and subject.
        Assert.Equal({"9301", "009301-93.1993.8.26.0100", "05/03/1993", "05/03/1993", "P9301", "", "Bruno Réu 93"}, Linha(linhas, "9301"))
        Assert.Equal({"9302", "009302-93.1993.8.26.0100", "10/03/1993", "10/03/1993", "P9302", "", "Bruno Réu 93"}, Linha(linhas, "9302"))
        Linha(linhas, "Assunto........: 9302  -  ISS 93")
        Assert.Equal("2", Linha(linhas, "TOTAL:")(1))
    End Sub

End Class
