''' <summary>
''' Stores a trimmed report file name and passes it to supVisualizacaoRelatorio to display the
''' report, so NomeArquivo must be set before ApresentaVisualizacaoRelatorio is called.
''' </summary>
<System.Runtime.InteropServices.ProgId("dorsaBex.clsImpressao")>
<VBLibrary.VB6ObjectAttribute("dorsaBex.clsImpressao")>
Public Class clsImpressao
    Private glfNomeArquivo As String = ""

    Property NomeArquivo As String
        Set(ByVal parConteudo As String)
            ' Trimming here keeps surrounding spaces out of the name sent to the preview.
            glfNomeArquivo = Trim(parConteudo)
        End Set
        Get
            Return glfNomeArquivo
        End Get
    End Property

    '+++ Visualiza o Relatório gerado.
    Sub ApresentaVisualizacaoRelatorio()
        ' RelatorioNaoModal defaults to False, so the first argument is True unless that property
        ' says otherwise.
        Call supVisualizacaoRelatorio(Not CBool(supRetornaPropriedade("RelatorioNaoModal", False)), glfNomeArquivo)
    End Sub

End Class
