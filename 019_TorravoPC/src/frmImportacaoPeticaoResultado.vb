' Lists the results of a petition import in a read-only grid and counts how many succeeded and how
' many failed. The constructor first defines the columns and builds the grid, then loads the rows,
' because rows are written by column name. Failures are rows whose hidden EXCECAO column is not
' blank. The grid gives those rows a different text color, and double-clicking one shows its
' exception text.
Imports System.Windows.Forms
Imports IXRORA.Controlador
Imports LannoLia

Public Class frmImportacaoPeticaoResultado
    ''' <summary>
    ''' Created on first use by the GridResultado property. The event handlers read this field
    ''' directly, so they rely on the constructor having already gone through the property.
    ''' </summary>
    Private _gridResultado As clsGridData

    ''' <summary>
    ''' Shows the petitions imported from the AR (frmImportacaoPeticaoDetalhes): the grid's columns,
    ''' then one row per process.
    ''' </summary>
    Public Sub New(ByVal pProcessos As IEnumerable(Of DTORetornoImportacaoPeticao))
        MyBase.New()
        ' Must run before MostraResultado, since FieldByName there needs the columns added here.
        MontaGrid()
        MostraResultado(pProcessos)
    End Sub
    Public Property GridResultado As clsGridData
        Get
            ' Lazy creation means the first call from MontaGrid supplies the instance used from
            ' then on.
            If _gridResultado Is Nothing Then
                _gridResultado = New clsGridData
            End If
            Return _gridResultado
        End Get
        Set(value As clsGridData)
            _gridResultado = value
        End Set
    End Property

    Private Sub frmImportacaoResultado_Load() Handles MyBase.Load
        supCentralizaForm(Me)
    End Sub

    Private Sub tgrProcessosImportadas_FetchAttributes(ByVal Status As PrilaLio.SUGridCellStatusFlags, ByVal NotUsed As Short, ByVal Row As Integer, ByVal Col As Short, ByRef FgColor As Integer, ByRef BgColor As Integer, ByRef FontStyle As PrilaLio.SUGridFontStyle) Handles tgrProcessosImportadas.FetchAttributes
        ' Called for each row being drawn: it moves the data cursor to that row, and a non-blank
        ' exception sets the foreground color to &HAA.
        _gridResultado.Dados.Index = Row
        If Not String.IsNullOrWhiteSpace(_gridResultado.Dados.FieldByName("EXCECAO").AsString()) Then
            FgColor = &HAA
        End If
    End Sub

    Private Sub tgrProcessosImportadas_DblClick() Handles tgrProcessosImportadas.DblClick
        ' Uses the grid's current row. A successful row, whose exception is blank, does nothing on
        ' double-click.
        _gridResultado.Dados.Index = tgrProcessosImportadas.RowIndex
        If Not String.IsNullOrWhiteSpace(_gridResultado.Dados.FieldByName("EXCECAO").AsString()) Then
            supSMsgBox(_gridResultado.Dados.FieldByName("EXCECAO").AsString(), 64)
        End If
    End Sub

    Private Sub MontaGrid()
        GridResultado.Grid = tgrProcessosImportadas
        GridResultado.PermiteExcluirRegistros = False
        GridResultado.PermiteInserirRegistros = False
        GridResultado.Editavel = False

        GridResultado.AdicionaColuna("ANO", enuGridColumnType.enuColLong, "Ano")
        GridResultado.AdicionaColuna("NUMERO", enuGridColumnType.enuColLong, "Nr. Processo")
        GridResultado.AdicionaColuna("NUMERO_DISTRIBUICAO", enuGridColumnType.enuColString, "Número de Distribuição")
        GridResultado.AdicionaColuna("DATA_DISTRIBUICAO", enuGridColumnType.enucolDate, "Data de Distribuição")
        ' Holds the failure text for a process. It is hidden below but still read by both event
        ' handlers.
        GridResultado.AdicionaColuna("EXCECAO", enuGridColumnType.enuColString, "EXCECAO")

        With GridResultado.ColunaPorNome("ANO")
            .Tamanho = 6
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
        End With

        With GridResultado.ColunaPorNome("NUMERO")
            .Tamanho = 13
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
        End With

        With GridResultado.ColunaPorNome("NUMERO_DISTRIBUICAO")
            .Tamanho = 45
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Left
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Left
        End With

        With GridResultado.ColunaPorNome("DATA_DISTRIBUICAO")
            .Tamanho = 15
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Right
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Right
        End With

        With GridResultado.ColunaPorNome("EXCECAO")
            .Visivel = False
            .AlinhamentoTitulo = PrilaLio.SUGridAlignment.Center
            .AlinhamentoConteudo = PrilaLio.SUGridAlignment.Center
        End With

        ' Builds the grid only after all column settings above are applied.
        GridResultado.MontaGrid()
    End Sub

    Private Sub MostraResultado(pProcessos As IEnumerable(Of DTORetornoImportacaoPeticao))
        Dim vCountSucesso As Integer = 0
        Dim vCountFalha As Integer = 0
        ' Clears any earlier rows so that repeated calls do not pile up results.
        Me.GridResultado.Dados.DeleteAll()
        GridResultado.Grid = tgrProcessosImportadas

        For Each vProcesso As DTORetornoImportacaoPeticao In pProcessos

            ' A blank or whitespace-only exception counts as success. For example, three results
            ' where one has an exception give the label counts 2 and 1, and an empty input gives 0
            ' and 0.
            If (String.IsNullOrWhiteSpace(vProcesso.Excecao)) Then
                vCountSucesso += 1
            Else
                vCountFalha += 1
            End If

            With Me.GridResultado.Dados
                ' Appends a new record, which the field assignments below then fill.
                .Insert()
                .FieldByName("ANO").AsInteger = vProcesso.Ano
                .FieldByName("NUMERO").AsInteger = vProcesso.Numero
                .FieldByName("NUMERO_DISTRIBUICAO").AsString = vProcesso.NumeroDistribuicao
                .FieldByName("DATA_DISTRIBUICAO").AsDate = vProcesso.DataDistribuicao
                .FieldByName("EXCECAO").AsString = vProcesso.Excecao
            End With
        Next
        ' Refreshes the display once, after all inserts, and then moves the grid to row 1.
        GridResultado.Atualiza()
        GridResultado.Grid.RowIndex = 1

        lblOcorrenciaSucesso.Text = String.Format("Processos importados com sucesso: {0}", vCountSucesso)
        lblOcorrenciaFalha.Text = String.Format("Processos com falha na importação: {0}", vCountFalha)

    End Sub

End Class
