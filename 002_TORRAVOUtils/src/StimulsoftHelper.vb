Imports System.IO
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Dictionary

''' <summary>
''' Responsável por implementar rotinas de documentação comuns aos produtos.
''' </summary>
Public Module StimulsoftHelper

#Region " Public Methods "

    ''' <summary>
    ''' Passes an empty connection string on, so an ODBC database with no connection is still added
    ''' to the report.
    ''' </summary>
    Public Function GeneratePDF(ByVal reportData As Byte(), ByVal data As IEnumerable(Of Object), ByVal dataName As String,
                                ByVal filePath As String) As String

        Return GeneratePDF(reportData, data, dataName, filePath, String.Empty)
    End Function

    Public Function GeneratePDF(ByVal reportData As Byte(), ByVal data As IEnumerable(Of Object), ByVal dataName As String,
                                ByVal filePath As String, ByVal connection As String) As String

        ' Both the database name and its alias default to "AR".
        Return GeneratePDF(reportData, data, dataName, filePath, connection, "AR", "AR")
    End Function

    Public Function GeneratePDF(ByVal reportData As Byte(), ByVal data As IEnumerable(Of Object), ByVal dataName As String,
                                ByVal filePath As String, ByVal connection As String, ByVal databaseName As String,
                                ByVal databaseAlias As String) As String

        ' Uses no report variables and the portrait page.
        Return GeneratePDF(reportData, data, dataName, filePath, connection, databaseName, databaseAlias, Nothing, True)
    End Function

    ''' <summary>
    ''' Renders one report per item of data, merges them into one PDF and copies it to filePath,
    ''' which is returned as given.
    ''' </summary>
    Public Function GeneratePDF(ByVal reportData As Byte(), ByVal data As IEnumerable(Of Object), ByVal dataName As String,
                                ByVal filePath As String, ByVal connection As String, ByVal databaseName As String,
                                ByVal databaseAlias As String, ByVal variables As Dictionary(Of String, Object), ByVal portrait As Boolean) As String

        'importa-se o relatório.
        Dim report As New StiReport()
        report.DataSources.Clear()
        report.Load(reportData)

        'remove a database cadastrada no modelo caso já haja a mesma.
        Dim previousDatabase = report.Dictionary.Databases.Items.FirstOrDefault(Function(x) x.Name = databaseName)
        ' Removing a database with the same name before the Add keeps a single entry, so the given
        ' connection replaces the one saved in the template.
        If previousDatabase IsNot Nothing Then
            report.Dictionary.Databases.Remove(previousDatabase)
        End If

        'adiciona-se a database ao relatório.
        If connection.IndexOf("ODBC;") >= 0 Then
            ' The first five characters are removed whenever "ODBC;" occurs anywhere, so the
            ' prefix is expected at the start; a Nothing connection throws on IndexOf.
            connection = connection.Substring("ODBC;".Length)
        End If
        report.Dictionary.Databases.Add(New StiOdbcDatabase(databaseName, databaseAlias, connection, False))

        If variables IsNot Nothing Then
            For Each variable In variables
                ' Variables are looked up by name in the template's dictionary, so each key must
                ' match a variable defined there.
                report.Dictionary.Variables(variable.Key).Value = variable.Value
            Next
        End If

        'exporta-se o relatório.
        Dim reportStream = ExportToPdfStream(report, data, dataName, portrait)

        'cria-se o stream do arquivo.
        Dim arquivoStream = File.Create(filePath)

        'seta o ponteiro no início do relatório.
        reportStream.Seek(0, SeekOrigin.Begin)

        'escreve no arquivo físico do relatório o conteúdo do arquivo do relatório exportado.
        reportStream.CopyTo(arquivoStream)
        ' Closing writes the copied bytes out and releases filePath before it is returned.
        arquivoStream.Close()
        reportStream.Close()

        Return filePath
    End Function

    ''' <summary>
    ''' Exporta um objeto Stimulsoft Report para um Stream.
    ''' </summary>
    ''' <param name="report">Objeto Stimulsoft Report.</param>
    ''' <param name="dados">Dados que serão preenchidos no objeto do Stimulsoft.</param>
    ''' <param name="nomeDados">Nome do objeto de dados.</param>
    ''' <param name="extensao">Extensão de arquivo a ser exportado.</param>
    Public Function ExportToStream(ByVal report As StiReport, _
                                   ByVal dados As Object, _
                                   ByVal nomeDados As String, _
                                   ByVal extensao As StimulsoftExtensaoExportacao) As Stream

        ''Define os dados que serão exportados para o relatório.
        report.RegData(nomeDados, dados)

        ''Monta o relatório com os dados adicionados a ele.
        report.Render(False)

        ''Exporta o relatório para a extensão informada.
        Dim streamExportado As New FileStream(String.Format("stimulsoft{0}{1}", DateTime.Now.ToString("yyyyMMddHHmmss"), Guid.NewGuid().ToString("N")),
                                     FileMode.Create, FileAccess.ReadWrite, FileShare.None, 4096, FileOptions.DeleteOnClose)
        ' A unique suffix gives each export its own file in the working directory, which is
        ' deleted when the stream is closed.
        report.ExportDocument(GetStiExportFormat(extensao), streamExportado)

        ''Aponta o stream para o início do arquivo.
        streamExportado.Position = 0

        ' Rewound so the reader starts at the first byte; the caller owns and closes the stream.
        Return streamExportado
    End Function

    ''' <summary>
    ''' Exporta um objeto Stimulsoft Report para um Stream.
    ''' </summary>
    ''' <param name="report">Objeto Stimulsoft Report.</param>
    ''' <param name="dados">Coleção de dados que serão preenchidos no objeto do Stimulsoft.</param>
    ''' <param name="nomeDados">Nome do objeto de dados.</param>
    Public Function ExportToPdfStream(ByVal report As StiReport, ByVal dados As IEnumerable(Of Object), ByVal nomeDados As String, ByVal portrait As Boolean) As Stream
        ' Clears the dictionary states before any item is rendered.
        report.Dictionary.ClearAllStates()

        '*** constrói caminho aonde o relatório será salvo sem assinatura digital.
        Dim pastaStimulsoft = String.Format("{0}Impressoes\\Stimulsoft", AppDomain.CurrentDomain.BaseDirectory)
        ' The timestamp is appended right after "Stimulsoft", so the file is "Stimulsoft" plus the
        ' timestamp plus a unique suffix plus ".pdf" inside Impressoes. FileStream does not create
        ' that folder, so it must exist.
        Dim caminhoImpresso = String.Concat(pastaStimulsoft, DateTime.Now.ToString("yyyyMMddHHmmss"), Guid.NewGuid().ToString("N"), ".pdf")
        Dim streamImpresso = New FileStream(caminhoImpresso, FileMode.Create, FileAccess.ReadWrite)

        '*** instância um documento, que servirá como base para importar os dados do pdf do stimulsoft.
        Dim documento As New Document(If(portrait, New Rectangle(Utilities.MillimetersToPoints(220.0F), Utilities.MillimetersToPoints(300.0F)), PageSize.A4.Rotate()))
        Dim writer = PdfWriter.GetInstance(documento, streamImpresso)
        Dim streamPdf As Stream

        '*** abre o documento base.
        documento.Open()
        ' With CloseStream off, documento.Close() leaves streamImpresso open, so it can be rewound
        ' and returned.
        writer.CloseStream = False
        Dim pdfContent = writer.DirectContent

        '*** itera sobre a coleção de dados a serem exportados para o pdf.
        For Each dado In dados
            '*** excuta o método de exportação do Stimulsoft para o Stream de documento, setando-o para pdf.
            streamPdf = ExportToStream(report, dado, nomeDados, StimulsoftExtensaoExportacao.Pdf)

            '*** constroi objetos de leitura do pdf exportado pela Stimulsoft.
            Dim reader As New PdfReader(streamPdf)
            ' The reader was built from this stream one line above, before it is closed here.
            streamPdf.Close()

            '*** itera sobre as páginas do relatório para copiar os dados para o documento master.
            For i As Short = 1 To reader.NumberOfPages
                '*** abre o pdf para leitura.
                Dim page = writer.GetImportedPage(reader, i)

                '*** adiciona uma nova página ao documento master.
                documento.NewPage()

                '*** adiciona uma página do relatório Stimulsoft ao documento master.
                pdfContent.AddTemplate(page, 0, 0)
                ' Each page is placed at the origin of a new page of the master document.
                writer.FreeReader(reader)
            Next
        Next

        '*** faz a sincronização de dados.
        report.Dictionary.SynchronizeBusinessObjects()
        ' Synchronisation runs once, after every item has been rendered and merged.
        report.Dictionary.Synchronize()

        '*** fecha-o documento master.
        documento.Close()

        '*** determina a posição para o início do arquivo.
        streamImpresso.Position = 0

        ' The caller must close this stream. The file stays in Impressoes.
        Return streamImpresso
    End Function

    ''' <summary>
    ''' Exporta um objeto Stimulsoft Report para um arquivo físico.
    ''' </summary>
    ''' <param name="report">Objeto Stimulsoft Report.</param>
    ''' <param name="dados">Dados que serão preenchidos no objeto do Stimulsoft.</param>
    ''' <param name="nomeDados">Nome do objeto de dados.</param>
    ''' <param name="extensao">Extensão de arquivo a ser exportado.</param>
    Public Sub ExportToFile(ByVal report As StiReport, _
                            ByVal dados As Object, _
                            ByVal nomeDados As String, _
                            ByVal extensao As StimulsoftExtensaoExportacao, _
                            ByVal caminhoArquivo As String)

        ''Define os dados que serão exportados para o relatório.
        report.RegData(nomeDados, dados)

        ''Monta o relatório com os dados adicionados a ele.
        report.Render(False)

        ''Exporta o relatório para a extensão informada.
        report.ExportDocument(GetStiExportFormat(extensao), caminhoArquivo)
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Maps the library's export choice to the Stimulsoft format; Word and Excel map to the 2007
    ''' formats.
    ''' </summary>
    Private Function GetStiExportFormat(ByVal extensao As StimulsoftExtensaoExportacao) As Stimulsoft.Report.StiExportFormat
        Select Case extensao
            Case StimulsoftExtensaoExportacao.Pdf
                Return StiExportFormat.Pdf
            Case StimulsoftExtensaoExportacao.Word
                Return StiExportFormat.Word2007
            Case StimulsoftExtensaoExportacao.Excel
                Return StiExportFormat.Excel2007
            Case Else
                ' Any value outside the three mapped ones throws.
                Throw New Exception("Não foi possível definir a extensão do arquivo a ser exportado.")
        End Select
    End Function

#End Region

End Module
